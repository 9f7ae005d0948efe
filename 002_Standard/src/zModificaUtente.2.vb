' Lets a user edit an existing account in a MySQL Utente table. On load, the form lists active
' user names and offers roles. Choosing a name and entering that user's password (Button2) checks
' the shift-encoded password against the table, unlocks the edit fields and fills them with the
' stored row, decoding the password for display. While editing, Button1 stays enabled only when
' the required fields are filled and the password has at least eight characters; Button1 then
' rejects a name taken by another user, updates the row matched by the original name and writes a
' record to Operazioni. Each database method opens the shared objConnection when it is closed and
' closes it before returning normally, and each error handler appends a line to Error.log.
Imports System.IO
Imports MySql.Data.MySqlClient

''' <summary>
''' The only state besides the two connections lives in the controls; ComboBox2 keeps the original
''' user name from the unlock step to the save step.
''' </summary>
Public Class zModificaUtente
    ''' <summary>
    ''' The path is read from Principale.TextBox5 when this form is created, so that box must
    ''' already hold it by then.
    ''' </summary>
    Dim objConnectionLOC As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    ''' <summary>
    ''' Server, database, user and password are read from Principale's text boxes when the form is
    ''' created, so later edits to those boxes do not affect this instance.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    ''' <summary>
    ''' riempicombobox and riempiruolo each open and close objConnection themselves; Button1 starts
    ''' disabled until Button2_Click or CONTROLLABOTTONE enables it.
    ''' </summary>
    Private Sub ModificaUtente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any runtime error jumps to the handler below and skips the remaining steps; the numeric
        ' labels on the statements let Err.Erl report which statement failed.
        On Error GoTo fineerrata2 'Errore generico
10:     riempicombobox()
20:     TextBox8.Text = "Inserire i campi obbligatori contrassegnati(*)"
30:     riempiruolo()
40:     ComboBox2.Focus()
50:     Button1.Enabled = False
        Exit Sub
fineerrata2:
        ' Normal flow leaves through the Exit Sub above, so this code runs only after a jump from
        ' a failing statement.
        If Err.Number <> 0 Then
            ' The user sees only the error number and form name; the description and failing label
            ' go to the log file.
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String
            FILE_NAME = Application.StartupPath & "\Error.log"
            ' The day, month, hour and minute are not zero-padded, so a time of 9:07 is written as
            ' Ora:9:7.
            Dim textline As String = DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf
            ' AppendAllText creates Error.log in the program folder on first use and adds one line
            ' per error after that.
            File.AppendAllText(FILE_NAME, textline)
        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox2 with the names of users whose Attivo is 'SI'. The count query runs first,
    ''' and its result sets how many rows the loop reads. The first reader is closed before the
    ''' second query runs because a MySQL connection allows only one open reader at a time. The
    ''' combo text is then set to the prompt that TextBox9_TextChanged checks for.
    ''' </summary>
    Private Sub riempicombobox()
        On Error GoTo fineerrata4 'Errore generico
5:      Dim objCommand1 As New MySqlCommand
10:     Dim reader6 As MySqlDataReader
20:     Dim S As Integer
30:     If objConnection.State = ConnectionState.Closed Then
40:         objConnection.Open()
50:     End If
55:     objCommand1.Connection = objConnection
60:     Dim Query As String = ""
70:     Query = "SELECT count(*) FROM Utente WHERE Attivo='SI'"
76:     Dim objAdapter5 As New MySqlCommand(Query, objConnection)
80:     Dim reader5 As MySqlDataReader = objAdapter5.ExecuteReader()
85:     reader5.Read()
90:     S = reader5.Item(0)
95:     reader5.Close()
100:    Query = "SELECT Nome FROM Utente WHERE Attivo='SI'"
101:    Dim objAdapter4 As New MySqlCommand(Query, objConnection)
102:    reader6 = objAdapter4.ExecuteReader()
105:    For index = 0 To S - 1
106:        reader6.Read()
107:        ComboBox2.Items.Add(reader6.Item(0))
108:    Next
109:    reader6.Close()
120:    If objConnection.State = ConnectionState.Open Then
130:        objConnection.Close()
160:    End If
170:    ComboBox2.Text = "Seleziona l'utente"
        Exit Sub
fineerrata4:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String
            FILE_NAME = Application.StartupPath & "\Error.log"
            Dim textline As String = DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf
            File.AppendAllText(FILE_NAME, textline)
        End If
    End Sub

    ''' <summary>
    ''' Fills the role list in ComboBox1. When Utente has no rows at all, Amministratore is the only
    ''' role offered, it is preselected and Button1 is disabled. With one or more rows, the list
    ''' offers Socio, Collaboratore and Dipendente, so Amministratore cannot be picked from it;
    ''' Button2_Click still shows a stored Amministratore role and then locks ComboBox1.
    ''' </summary>
    Private Sub riempiruolo()
        On Error GoTo fineerrata9 'Errore generico
5:      Dim objCommand2 As New MySqlCommand
10:     Dim S As Integer
20:     Dim reader9 As MySqlDataReader
30:     If objConnection.State = ConnectionState.Closed Then
40:         objConnection.Open()
50:     End If
55:     objCommand2.Connection = objConnection
        'Controlla se c'è almeno un utente
60:     Dim Query As String = ""
70:     Query = "SELECT count(*) FROM Utente"
80:     Dim objAdapter2 As New MySqlCommand(Query, objConnection)
85:     reader9 = objAdapter2.ExecuteReader()
86:     reader9.Read()
87:     S = reader9.Item(0)
88:     reader9.Close()
100:    If S = 0 Then
120:        Button1.Enabled = False
130:        ComboBox1.Items.Add("Amministratore")
131:        ComboBox1.Text = "Amministratore"
132:    Else
135:        ComboBox1.Items.Add("Socio")
136:        ComboBox1.Items.Add("Collaboratore")
137:        ComboBox1.Items.Add("Dipendente")
145:    End If
150:    If objConnection.State = ConnectionState.Open Then
151:        objConnection.Close()
160:    End If
        Exit Sub
fineerrata9:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String
            FILE_NAME = Application.StartupPath & "\Error.log"
            Dim textline As String = DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf
            File.AppendAllText(FILE_NAME, textline)
        End If
    End Sub

    ''' <summary>
    ''' Saves the edited account in order. It rejects a new name held by another user, may rename
    ''' row ID 1 of Utente2, stops if the two password boxes differ, puts '-' in blank optional
    ''' fields, encodes the password, updates Utente by the original name and logs the change in
    ''' Operazioni.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        On Error GoTo fineerrata11 'Errore generico
76:     Dim objCommand As New MySqlCommand
80:     Dim S As String
81:     Dim objAdapter3 As MySqlDataAdapter
92:     Dim objCommand5 As New MySqlCommand
96:     Dim objCommand6 As MySqlCommand
100:    Dim objAdapter8 As MySqlDataAdapter
105:    Dim objCommand7 As New MySqlCommand
110:    Dim S2 As String
111:    Dim S4 As String
113:    Dim S9 As String
114:    Dim reader20 As MySqlDataReader
115:    Dim objCommand8 As MySqlCommand
116:    Dim reader19 As MySqlDataReader
117:    Dim objCommand9 As MySqlCommand
        Dim reader23 As MySqlDataReader
        Dim objCommand10 As MySqlCommand
        Dim objAdapter21 As MySqlDataAdapter
        Dim objCommand11 As MySqlCommand
        Dim objAdapter20 As MySqlDataAdapter
999:    Dim password As String
1000:   Dim PasswordDaDecodificare As String
1001:   Dim CodificaCarattere As Integer
1002:   Dim CarattereDaRiconvertire As Integer
1003:   objCommand7 = New MySqlCommand
1004:   If objConnection.State = ConnectionState.Closed Then
1005:       objConnection.Open()
1006:   End If
1007:   objCommand7.Connection = objConnection
        'controlla Nome utente originale
1008:   Dim Query5 As String = ""
1010:   Query5 = "SELECT Count(*) FROM Utente WHERE Nome=@Nome"
1011:   Dim objAdapter11 As New MySqlCommand(Query5, objConnection)
        ' When the name is unchanged, the count includes the edited account itself. The test below
        ' therefore refuses only when the new name differs from the original in ComboBox2:
        ' renaming to an existing name gives 1 and is refused, while keeping the same name also
        ' gives 1 and passes.
        objAdapter11.Parameters.AddWithValue("@Nome", TextBox1.Text)
1012:   reader20 = objAdapter11.ExecuteReader()
1014:   reader20.Read()
1015:   S4 = reader20.Item(0)
1016:   reader20.Close()
1017:   If S4 <> 0 And TextBox1.Text <> ComboBox2.Text Then 'Se il conteggio è 0 allora il nome utente non è già presente altrimenti si
1018:       MsgBox("Il Nome Dell'utente è già presente")
1019:       objConnection.Close()
1020:       Exit Sub
1021:   Else 'Se non è già presente faccio un UPDATE
1025:       Dim Query14 As String = ""
1026:       Query14 = "SELECT Nome FROM Utente2 WHERE ID=1"
1027:       Dim objAdapter17 As New MySqlCommand(Query14, objConnection)
1028:       reader23 = objAdapter17.ExecuteReader()
1029:       reader23.Read()
1030:       S9 = reader23.Item(0)
1031:       reader23.Close()
1032:       If S9 = ComboBox2.Text And TextBox3.Text = TextBox4.Text Then
1034:           Query14 = "UPDATE Utente2 SET Nome=@Nome WHERE ID=1"
1035:           objCommand8 = New MySqlCommand(Query14, objConnection)
                ' Row ID 1 of Utente2 is renamed only when it holds the original name and both
                ' password boxes agree, so a mismatch leaves it untouched before the exit below.
                objCommand8.Parameters.AddWithValue("@Nome", TextBox1.Text)
1036:           objAdapter21 = objCommand8.ExecuteScalar
1038:       End If
1039:   End If
1040:   If TextBox3.Text <> TextBox4.Text Then
1041:       TextBox8.Text = "Controllare la Password"
1042:       TextBox3.Text = ""
1043:       TextBox4.Text = ""
            ' This exit skips the closing steps at the end, so the connection is closed here; both
            ' password boxes are cleared and Utente is left unchanged.
            objConnection.Close()
1044:       Exit Sub
1045:   End If
        'PASSWORD A COD INIZIO
1046:   If TextBox2.Text = "" Then
1048:       TextBox2.Text = "-"
1049:   End If
1050:   If TextBox5.Text = "" Then
1052:       TextBox5.Text = "-"
1053:   End If
1054:   If TextBox6.Text = "" Then
1056:       TextBox6.Text = "-"
1057:   End If
1058:   If TextBox7.Text = "" Then
1060:       TextBox7.Text = "-"
1061:   End If
1062:   password = ""
1063:   For n = 0 To TextBox3.Text.Length - 1
1064:       password &= Codifica(Asc(TextBox3.Text.Substring(n, 1)).ToString)
1065:   Next
        'PASSWORD A COD FINE
        'Query UPDATE con password già codificata
1073:   Dim Query6 As String = ""
1074:   Query6 = "UPDATE Utente SET Nome=@Nome,Cognome=@Cognome,Password=@Password,Ruolo=@Ruolo,Indirizzo=@Indirizzo,Telefono=@Telefono,Cellulare=@Cellulare,Attivo='SI' WHERE NOME = @NomeOriginale"
1075:   objCommand10 = New MySqlCommand(Query6, objConnection)
        ' Each value is passed as a parameter. @Password carries the encoded string built above,
        ' not the typed text, and blank Cognome, Indirizzo, Telefono and Cellulare values have
        ' already become '-' in both the boxes and the stored row.
        objCommand10.Parameters.AddWithValue("@Nome", TextBox1.Text)
        objCommand10.Parameters.AddWithValue("@Cognome", TextBox2.Text)
        objCommand10.Parameters.AddWithValue("@Password", password)
        objCommand10.Parameters.AddWithValue("@Ruolo", ComboBox1.Text)
        objCommand10.Parameters.AddWithValue("@Indirizzo", TextBox5.Text)
        objCommand10.Parameters.AddWithValue("@Telefono", TextBox6.Text)
        objCommand10.Parameters.AddWithValue("@Cellulare", TextBox7.Text)
        ' Button2_Click disables ComboBox2, so it still holds the name chosen before unlocking and
        ' the WHERE finds the row even when Nome changes; saving also sets Attivo back to 'SI'.
        objCommand10.Parameters.AddWithValue("@NomeOriginale", ComboBox2.Text)
1076:   objAdapter21 = objCommand10.ExecuteScalar
1084:   If objConnection.State = ConnectionState.Open Then
1085:       objConnection.Close()
1086:   End If
1087:   '245 inizio
1088:   If objConnection.State = ConnectionState.Closed Then
1089:       objConnection.Open()
1090:   End If
1092:   S = Principale.TextBox6.Text
1097:   Query6 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
1098:   objCommand11 = New MySqlCommand(Query6, objConnection)
        ' The log text records the old name, the new name and the role, for example 'Modificato
        ' l'Utente: A in B con il ruolo di Socio'.
        objCommand11.Parameters.AddWithValue("@Testo", "Modificato l'Utente: " & ComboBox2.Text & " in " & TextBox1.Text & " con il ruolo di " & ComboBox1.Text)
        ' @Utente takes S, the text of Principale.TextBox6. Data and Ora are built inline from
        ' Principale.DataMySql, with Ora joining the date to an unpadded hour, minute and second
        ' such as 9:5:3.
        objCommand11.Parameters.AddWithValue("@Utente", S)
1099:   objAdapter20 = objCommand11.ExecuteScalar
1122:   If objConnection.State = ConnectionState.Open Then
1123:       objConnection.Close()
1124:   End If
        '245 fine
1130:   TextBox8.Text = "Dati Modificati"
        ' Reached only after both the Utente update and the log insert have run, so the message in
        ' TextBox8 confirms the save.
        Exit Sub
fineerrata11:
        If Err.Number <> 0 Then
            ' Closing here leaves the connection Closed, so the next click's open-if-closed check
            ' starts from a known state.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String
            FILE_NAME = Application.StartupPath & "\Error.log"
            Dim textline As String = DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf
            File.AppendAllText(FILE_NAME, textline)
        End If
    End Sub

    ''' <summary>
    ''' Shifts one character code up by 4 and returns the resulting character. The argument arrives
    ''' as the decimal text of Asc's result and is treated as a number by the arithmetic. If the
    ''' shifted value would exceed 255, 255 is subtracted first: 65 gives Chr(69), while 253 becomes
    ''' -2 and then 2, giving Chr(2). It is called once per character, so the encoded password has
    ''' the same length as the typed one.
    ''' </summary>
    Public Function Codifica(ByVal carattere)
5:      Dim i As Integer
10:     Dim risultato As String = ""
15:     Dim CodificaCarattereT As Integer
20:     i = 0
25:     CodificaCarattereT = 4
30:     If (carattere + CodificaCarattereT) > 255 Then
35:         carattere = carattere - 255
40:     End If
45:     risultato = Chr(carattere + CodificaCarattereT).ToString
50:     Return risultato
    End Function

    ''' <summary>
    ''' Reverses Codifica for one character. It subtracts 4, but if the result would be below 1 it
    ''' first adds 255: 69 gives Chr(65), and 2 becomes 257 and then 253. Before that, each value
    ''' above 337 that appears in the fixed list is replaced by a value from 128 to 159; a value
    ''' above 337 that is not listed passes through unchanged.
    ''' </summary>
    Public Function Decodifica(ByVal carattere)
1:      Dim i As Integer
5:      Dim risultato As String = ""
10:     Dim CodificaCarattereT As Integer
15:     i = 0
20:     CodificaCarattereT = 4
25:     If carattere > 337 Then
330:        If carattere = 8364 Then
335:            carattere = 128
340:        End If
345:        If carattere = 8218 Then
350:            carattere = 130
355:        End If
360:        If carattere = 402 Then
365:            carattere = 131
370:        End If
375:        If carattere = 8222 Then
380:            carattere = 132
385:        End If
390:        If carattere = 8230 Then
395:            carattere = 133
400:        End If
405:        If carattere = 8224 Then
410:            carattere = 134
415:        End If
420:        If carattere = 8225 Then
425:            carattere = 135
430:        End If
435:        If carattere = 710 Then
440:            carattere = 135
445:        End If
450:        If carattere = 8240 Then
455:            carattere = 137
460:        End If
465:        If carattere = 352 Then
470:            carattere = 138
475:        End If
480:        If carattere = 8249 Then
485:            carattere = 139
490:        End If
495:        If carattere = 338 Then
500:            carattere = 140
505:        End If
510:        If carattere = 381 Then
515:            carattere = 142
520:        End If
525:        If carattere = 8216 Then
530:            carattere = 145
535:        End If
540:        If carattere = 8217 Then
545:            carattere = 146
550:        End If
555:        If carattere = 8220 Then
560:            carattere = 147
565:        End If
570:        If carattere = 8221 Then
575:            carattere = 148
580:        End If
585:        If carattere = 8226 Then
590:            carattere = 149
595:        End If
600:        If carattere = 8211 Then
605:            carattere = 150
610:        End If
615:        If carattere = 8212 Then
620:            carattere = 151
625:        End If
630:        If carattere = 732 Then
635:            carattere = 152
640:        End If
645:        If carattere = 8482 Then
650:            carattere = 153
655:        End If
660:        If carattere = 353 Then
665:            carattere = 154
670:        End If
675:        If carattere = 8250 Then
680:            carattere = 155
685:        End If
690:        If carattere = 339 Then
695:            carattere = 156
700:        End If
705:        If carattere = 382 Then
710:            carattere = 158
715:        End If
720:        If carattere = 376 Then
725:            carattere = 159
730:        End If
735:    End If
736:    If carattere - CodificaCarattereT < 1 Then
740:        carattere = carattere + 255
745:    End If
750:    risultato = Chr(carattere - CodificaCarattereT).ToString
755:    Return risultato
    End Function

    ''' <summary>
    ''' Each edit of a required field reruns CONTROLLABOTTONE, so Button1 follows the current input.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged
        CONTROLLABOTTONE()
    End Sub

    ''' <summary>
    ''' Only shows a warning in TextBox8; CONTROLLABOTTONE enforces the eight-character minimum by
    ''' disabling Button1.
    ''' </summary>
    Private Sub TextBox3_Leave(sender As Object, e As System.EventArgs) Handles TextBox3.Leave
        If TextBox3.TextLength < 8 Then
            TextBox8.Text = "La Password deve essere composta da almeno 8 caratteri."
        End If
    End Sub

    Private Sub TextBox3_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox3.TextChanged
        CONTROLLABOTTONE()
    End Sub

    ''' <summary>
    ''' Keeps Button1 in step with the required fields: name, password, confirmation and role must
    ''' be non-empty and the password must be at least 8 characters. The two tests are exact
    ''' complements (length above 7 versus below 8, all filled versus any empty), so exactly one
    ''' branch runs and the message always matches the button state. Whether the two passwords are
    ''' equal is checked only in Button1_Click.
    ''' </summary>
    Private Sub CONTROLLABOTTONE()
        If TextBox1.Text <> "" And TextBox3.Text <> "" And TextBox4.Text <> "" And ComboBox1.Text <> "" And TextBox3.TextLength > 7 Then
            TextBox8.Text = ""
            Button1.Enabled = True
        End If
        If TextBox1.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or ComboBox1.Text = "" Or TextBox3.TextLength < 8 Then
            TextBox8.Text = "Inserire i campi obbligatori contrassegnati(*)"
            Button1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the same notice as leaving TextBox3, because the test reads TextBox3's length.
    ''' </summary>
    Private Sub TextBox4_Leave(sender As Object, e As System.EventArgs) Handles TextBox4.Leave
        If TextBox3.TextLength < 8 Then
            TextBox8.Text = "La Password deve essere composta da almeno 8 caratteri."
        End If
    End Sub

    Private Sub TextBox4_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox4.TextChanged
        CONTROLLABOTTONE()
    End Sub

    ''' <summary>
    ''' Only a selection change in the list reruns the check here; the other required fields rerun
    ''' it through their TextChanged handlers.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        CONTROLLABOTTONE()
    End Sub

    ''' <summary>
    ''' Unlocks the selected user for editing. The password typed in TextBox9 is encoded with
    ''' Codifica and must match Nome, Password and Attivo='SI' in one row. With no match, ComboBox2
    ''' returns to its prompt and TextBox9 is cleared without a message. With a match, the edit
    ''' fields open, the picker and password box lock, and the row is copied in by column positions
    ''' 1 to 7, so the mapping depends on Utente's column order.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' Filling TextBox1, TextBox3 and TextBox4 raises their TextChanged handlers and reruns
        ' CONTROLLABOTTONE. The stored password passes through Decodifica so both password boxes
        ' show the same plain text, and Button1 is forced on at the end whatever those checks set.
        On Error GoTo fineerrata12 'Errore generico
3:      Dim objCommand As New MySqlCommand
5:      Dim S As Integer
75:     Dim password As String
82:     Dim Query5 As String = ""
85:     Dim objCommand3 As MySqlCommand
86:     Dim reader8 As MySqlDataReader
87:     Dim reader As MySqlDataReader
90:     Dim objCommand4 As MySqlCommand
130:    Dim password2 As String
141:    Dim PasswordDaDecodificare As String
142:    Dim CodificaCarattere As Integer
143:    Dim CarattereDaRiconvertire As Integer
        'password A COD INIZIO
150:    If objConnection.State = ConnectionState.Closed Then
160:        objConnection.Open()
170:    End If
180:    objCommand.Connection = objConnection
190:    password = ""
192:    For n = 0 To TextBox9.Text.Length - 1
193:        password &= Codifica(Asc(TextBox9.Text.Substring(n, 1)).ToString)
194:    Next
197:    Query5 = "SELECT Count(*) FROM Utente WHERE Nome=@Nome AND Password=@Password AND Attivo='SI'"
200:    Dim objAdapter7 As New MySqlCommand(Query5, objConnection)
201:    objAdapter7.Parameters.AddWithValue("@Nome", ComboBox2.Text)
202:    objAdapter7.Parameters.AddWithValue("@Password", password)
205:    reader8 = objAdapter7.ExecuteReader()
220:    reader8.Read()
230:    S = reader8.Item(0)
240:    reader8.Close()
250:    If S = 0 Then
260:        ComboBox2.Text = "Seleziona l'utente"
270:        TextBox9.Text = ""
271:        objConnection.Close()
272:        Exit Sub
280:    End If
281:    TextBox1.Enabled = True
282:    TextBox2.Enabled = True
283:    TextBox3.Enabled = True
284:    TextBox4.Enabled = True
285:    TextBox5.Enabled = True
286:    TextBox6.Enabled = True
287:    TextBox7.Enabled = True
288:    ComboBox1.Enabled = True
289:    TextBox9.Enabled = False
290:    ComboBox2.Enabled = False
291:    Button2.Enabled = False
292:    Button1.Enabled = True
300:    Query5 = "SELECT * FROM Utente WHERE Nome=@Nome AND Password=@Password AND Attivo='SI'"
310:    Dim objAdapter12 As New MySqlCommand(Query5, objConnection)
311:    objAdapter12.Parameters.AddWithValue("@Nome", ComboBox2.Text)
312:    objAdapter12.Parameters.AddWithValue("@Password", password)
320:    reader = objAdapter12.ExecuteReader()
330:    reader.Read()
350:    'Visualizza
360:    TextBox1.Text = reader.Item(1)
370:    TextBox2.Text = reader.Item(2)
380:    TextBox3.Text = reader.Item(3)
390:    password2 = ""
395:    For n = 0 To TextBox3.Text.Length - 1
396:        password2 &= Decodifica(Asc(TextBox3.Text.Substring(n, 1)).ToString)
397:    Next
400:    TextBox3.Text = password2
405:    TextBox4.Text = password2
410:    TextBox5.Text = (reader.Item(5))
420:    TextBox6.Text = reader.Item(6)
430:    TextBox7.Text = reader.Item(7)
440:    ComboBox1.Text = reader.Item(4)
445:    If ComboBox1.Text = "Amministratore" Then
450:        ComboBox1.Enabled = False
455:    End If
460:    reader.Close()
470:    Button2.Enabled = False
480:    Button1.Enabled = True
490:    If objConnection.State = ConnectionState.Open Then
500:        objConnection.Close()
510:    End If
        Exit Sub
fineerrata12:
        If Err.Number <> 0 Then
            ' If the error struck while the row reader was still open, it is closed before the
            ' connection, for example when a column read fails between Read and Close.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String
            FILE_NAME = Application.StartupPath & "\Error.log"
            Dim textline As String = DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf
            File.AppendAllText(FILE_NAME, textline)
        End If
    End Sub

    ''' <summary>
    ''' Applies the same rule as TextBox9_TextChanged below but has no Handles clause.
    ''' </summary>
    Private Sub TextBox10_TextChanged(sender As System.Object, e As System.EventArgs)
        If ComboBox2.Text <> "Seleziona l'utente" And TextBox9.Text <> "" Then
            Button2.Enabled = True
        Else
            Button2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Button2 is enabled only when a user has been picked (the combo text is no longer the prompt)
    ''' and a password is typed. This check runs only when TextBox9 changes, so a password typed
    ''' before the user is picked enables Button2 only after TextBox9 is edited again.
    ''' </summary>
    Private Sub TextBox9_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox9.TextChanged
        If ComboBox2.Text <> "Seleziona l'utente" And TextBox9.Text <> "" Then
            Button2.Enabled = True
        Else
            Button2.Enabled = False
        End If
    End Sub

End Class
