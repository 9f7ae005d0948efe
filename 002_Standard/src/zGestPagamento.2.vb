' Shows the names in the MySQL table Pagamento in a grid and lets the user add, rename or delete
' them. On load, riempi fills the grid and Label1 with the row count. Clicking a row puts its name
' in TextBox1 as the name to change. Typing in TextBox2 enables the add and rename buttons. Each
' button handler runs its database routine, empties both text boxes through cancella, then calls
' riempi again so the grid matches the table. All routines share the one MySQL connection field
' and close it when they finish normally.
Imports System.IO
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Object
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Public Class zGestPagamento


    Private objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' The connection string is built from the text boxes on Principale when this form instance is
    ''' constructed, so later edits there do not reach an instance that already exists.
    ''' </summary>
    Private objConnection As New MySqlClient.MySqlConnection("Data Source=" + Principale.TextBoxiIndirizzo.Text + ";Database=" + Principale.TextBoxiDatabase.Text + ";User=" + Principale.TextBoxiUser.Text + ";Password=" + Principale.TextBoxiPassword.Text + ";Connect Timeout=30;")


    ''' <summary>
    ''' Calls riempi once when the form opens; riempi also clears the grid itself, so it can be
    ''' called again after each change.
    ''' </summary>
    Private Sub GestTipologia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataGridView1.Rows.Clear()
        riempi()
    End Sub

    ''' <summary>
    ''' Fills the grid from two queries: first the row count, which goes to Label1 and sets how many
    ''' grid rows to add, then the names, written into column 0 of those rows in reader order.
    ''' </summary>
    Private Sub riempi()
        ' Any runtime error jumps to gestErr, which shows the message and appends one line to
        ' Error.log in the startup folder. It also closes the connection; each routine opens it
        ' only when its State is Closed.
        On Error GoTo gestErr
        Dim myNumRecord As Integer

        DataGridView1.Rows.Clear()
        'conteggio quante tipologie ho
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim sqlTesti As String
        Dim comQuery As MySqlClient.MySqlCommand
        Dim ds As MySqlClient.MySqlDataReader


        sqlTesti = "SELECT count(*) FROM Pagamento "
        comQuery = New MySqlClient.MySqlCommand(sqlTesti, objConnection)
        ds = comQuery.ExecuteReader
        ds.Read()
        ' The count from the first query decides the number of rows added and the upper bound of
        ' the loop below.
        myNumRecord = CType(ds(0), Integer)
        Label1.Text = "N° " & myNumRecord
        ds.Close()


        sqlTesti = "SELECT Nome FROM Pagamento "
        comQuery = New MySqlClient.MySqlCommand(sqlTesti, objConnection)
        ds = comQuery.ExecuteReader

        ' Skipped when the count is zero, because DataGridView.Rows.Add with a count below 1
        ' throws; the grid then stays empty and Label1 shows zero.
        If myNumRecord > 0 Then
            DataGridView1.Rows.Add(myNumRecord)
        End If

        ' Reads up to myNumRecord names from the second query, one per grid row added above. The
        ' count and the names come from two separate statements.
        For i As Integer = 0 To myNumRecord - 1 Step 1
            ' If the second query returns fewer names than were counted (for example the count was
            ' 3 but only 2 names arrive), the loop stops early and the extra rows stay blank.
            If Not ds.Read() Then Exit For
            DataGridView1.Rows(i).Cells(0).Value = ds(0).ToString
        Next i

        ds.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & _
                                    Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

        Exit Sub

gestErr:
        ' The reader is Nothing when the error happens before the first ExecuteReader, so it is
        ' checked before being closed; it is closed ahead of the connection.
        If ds IsNot Nothing AndAlso Not ds.IsClosed Then ds.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & _
                                    Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Picking any row but the last copies its name into TextBox1 and enables Button1 for deletion.
    ''' It disables Button3, so a new name is not added while a row is selected. Picking the last
    ''' row only disables Button1.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.CurrentRow.Index <> DataGridView1.RowCount - 1 Then
            Button3.Enabled = False
            TextBox1.Text = DataGridView1.CurrentRow.Cells(0).Value.ToString
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Button3 needs only TextBox2. Button2 also needs TextBox1, which is set by a row click.
    ''' Example: with TextBox1 "A" and TextBox2 "B" both are enabled; emptying TextBox2 disables
    ''' both. Typing re-enables Button3 even after a row click disabled it.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If TextBox2.Text <> "" Then
            If TextBox1.Text <> "" Then
                Button2.Enabled = True
            End If
            Button3.Enabled = True
        Else
            Button2.Enabled = False
            Button3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Deletes, after a Yes/No confirmation, every row whose Nome equals the text in TextBox1; the
    ''' name is passed as a parameter. Answering No leaves the table and the connection untouched.
    ''' </summary>
    Private Sub elimina()

        Dim sqlTesti As String
        Dim comAggiorna As MySqlClient.MySqlCommand
        Dim Ds As MySqlClient.MySqlDataAdapter


        On Error GoTo gestErr

        If MsgBox("Eliminare il pagamento " & TextBox1.Text & " ?", vbYesNo) = MsgBoxResult.Yes Then
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            sqlTesti = "DELETE FROM Pagamento WHERE Nome = @Nome"
            comAggiorna = New MySql.Data.MySqlClient.MySqlCommand(sqlTesti, objConnection)
            comAggiorna.Parameters.AddWithValue("@Nome", TextBox1.Text)

            Ds = comAggiorna.ExecuteScalar

            If objConnection.State = ConnectionState.Open Then objConnection.Close()


        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & _
                            Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

        Exit Sub

gestErr:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & _
                            Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub

    End Sub
    ''' <summary>
    ''' elimina must run before cancella because it reads TextBox1, which cancella empties; riempi
    ''' then reloads the grid without the deleted name.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        elimina()
        cancella()
        riempi()
    End Sub
    ''' <summary>
    ''' Same order as the delete handler: modifica reads TextBox1 and TextBox2 before cancella
    ''' clears them.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        modifica()
        cancella()
        riempi()
    End Sub

    ''' <summary>
    ''' Renames the row named in TextBox1 to the text in TextBox2, after checking that the new name
    ''' is free. Either outcome is reported in a message box.
    ''' </summary>
    Private Sub modifica()
        On Error GoTo gestErr
        Dim sqlTesti As Object
        Dim comAggiorna As MySqlClient.MySqlCommand
        Dim ds As MySqlClient.MySqlDataAdapter

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' The rename happens only when no other row already has the new name.
        Dim cerca As New MySql.Data.MySqlClient.MySqlCommand("SELECT count(*) FROM Pagamento WHERE Nome=@Nome", objConnection)
        cerca.Parameters.AddWithValue("@Nome", TextBox2.Text)
        ' Or evaluates both sides, so the count query always runs. The second test lets a rename
        ' go ahead when old and new names match ignoring case. Example: "contanti" to "Contanti"
        ' gives StrComp 0, so libero is True whatever the count is.
        Dim libero As Boolean = (CInt(cerca.ExecuteScalar) = 0 Or StrComp(TextBox1.Text, TextBox2.Text, CompareMethod.Text) = 0)
        If libero Then
            sqlTesti = "UPDATE Pagamento SET Nome=@NuovoNome WHERE Nome=@Nome"
            comAggiorna = New MySql.Data.MySqlClient.MySqlCommand(sqlTesti, objConnection)
            comAggiorna.Parameters.AddWithValue("@NuovoNome", TextBox2.Text)
            comAggiorna.Parameters.AddWithValue("@Nome", TextBox1.Text)
            ds = comAggiorna.ExecuteScalar
        End If
        ' The connection is closed before the result message, so it is not held open while the
        ' dialog waits for the user.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If libero Then
            MsgBox("Il pagamento è stato modificato.", MsgBoxStyle.Information)
        Else
            MsgBox("Il pagamento è già presente.", MsgBoxStyle.Exclamation)
        End If
        ' Button2 is disabled whether or not the rename happened; the caller then clears the text
        ' boxes, which resets the buttons again through TextChanged.
        Button2.Enabled = False
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & _
                                    Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

        Exit Sub
gestErr:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & _
                                   Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Setting TextBox2 to empty raises TextChanged, which disables Button2 and Button3. Emptying
    ''' TextBox1 means a row must be clicked again before the next rename.
    ''' </summary>
    Private Sub cancella()
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    ''' <summary>
    ''' salva reads TextBox2 before cancella empties it; riempi then shows the new name and the
    ''' updated count.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        salva()
        cancella()
        riempi()
    End Sub
    ''' <summary>
    ''' Adds TextBox2 as a new name only when the count query finds no row with that name; otherwise
    ''' it only warns that the name already exists.
    ''' </summary>
    Private Sub salva()
        Dim sqlTesti As String
        Dim comAggiorna As MySqlClient.MySqlCommand
        Dim ds As MySqlClient.MySqlDataAdapter
        Dim numRecord As Integer

        Dim comQuery As MySqlClient.MySqlCommand
        Dim dsQuery As MySqlClient.MySqlDataReader

        On Error GoTo gestErr

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        sqlTesti = "SELECT count(*) FROM Pagamento WHERE Nome=@Nome"
        comQuery = New MySqlClient.MySqlCommand(sqlTesti, objConnection)
        comQuery.Parameters.AddWithValue("@Nome", TextBox2.Text)
        dsQuery = comQuery.ExecuteReader
        dsQuery.Read()

        numRecord = CType(dsQuery(0), Integer)

        ' The reader must be closed before the INSERT runs, because a MySQL connection cannot
        ' execute another command while a reader on it is still open.
        dsQuery.Close()
        'non esiste, inserisci
        If numRecord = 0 Then
            sqlTesti = "INSERT INTO Pagamento (Nome) VALUES (@Nome)"
            comAggiorna = New MySql.Data.MySqlClient.MySqlCommand(sqlTesti, objConnection)
            comAggiorna.Parameters.AddWithValue("@Nome", TextBox2.Text)
            ds = comAggiorna.ExecuteScalar
            MsgBox("Pagamento salvato.", MsgBoxStyle.Information)
        Else
            MsgBox("Il pagamento è già presente.", MsgBoxStyle.Exclamation)
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & _
                                   Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

        Exit Sub

' Reached on any runtime error after the On Error statement, including a failed Open or INSERT.
' The error is shown and appended to Error.log like in the other routines.
gestErr:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & _
                                   Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub

    End Sub

End Class
