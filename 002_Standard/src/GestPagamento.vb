' Keeps the list of payment names in the Pagamento table of a Jet database, letting the user add,
' rename and delete names. One connection field is shared by every routine; each routine opens it
' only if it is closed and closes it again at the end. TextBox1 holds the name picked from the
' grid and TextBox2 the new name, and the handlers switch Button1 (delete), Button2 (rename) and
' Button3 (add) on and off from those two fields. Each button runs its action, then cancella, then
' riempi, so the grid is rebuilt after every change. Errors show a message and add a line to
' Error.log in the startup folder.
Imports System.Data.OleDb
Public Class GestPagamento
    ''' <summary>
    ''' The connection string is built once, when the form instance is created, so a path typed into
    ''' Principale.TextBox5 later is not seen by this instance.
    ''' </summary>
    Dim objConnection As OleDbConnection = New OleDbConnection(("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" _
                & (Principale.TextBox5.Text & ";Persist Security Info=False")))

    Private Sub GestPagamento_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        DataGridView1.Rows.Clear()
        riempi()
    End Sub

    Private Sub riempi()
        ' Any runtime error jumps to the label no. The normal path also falls through to it, where
        ' Err.Number is 0 and nothing is reported.
        On Error GoTo no
        DataGridView1.Rows.Clear()
        ' An error jumps past the Close call; the handler below then closes the connection and its
        ' reader. Opening only when closed keeps the next call from failing.
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Dim objCommand As OleDbCommand

        Dim strSQL As String
        Dim objReader As OleDbDataReader
        strSQL = ("SELECT count(*) FROM Pagamento ")
        objCommand = New OleDbCommand(strSQL, objConnection)
        Dim objReader1 As OleDbDataReader
        ' The count sets both the "N°" label and how many grid rows are made ready.
        objReader1 = objCommand.ExecuteReader()
        objReader1.Read()
        Dim ID As Integer = objReader1(0)
        Label1.Text = "N° " & ID
        objReader1.Close()

        strSQL = ("SELECT Nome FROM Pagamento ")
        objCommand = New OleDbCommand(strSQL, objConnection)
        objReader = objCommand.ExecuteReader()
        ' Rows.Add with an integer adds that many empty rows and rejects a count below 1, so an
        ' empty table must skip it.
        If ID > 0 Then
            DataGridView1.Rows.Add(ID)
        End If
        ' Rows are filled by index from 0, which relies on the grid having been cleared above.
        ' At most ID names are read, one per preallocated row.
        For i = 0 To ID - 1
            ' If fewer names come back than were counted, the loop stops and the remaining rows
            ' stay blank.
            If Not objReader.Read() Then Exit For
            DataGridView1.Rows(i).Cells(0).Value = objReader.Item(0).ToString

        Next
        objReader.Close()
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
no:
        ' A nonzero error number counts as True.
        If Err.Number Then
            If (objConnection.State = ConnectionState.Open) Then objConnection.Close()
            MsgBox("Unexpected error " & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logFileName As String
            logFileName = Application.StartupPath & "\Error.log"
            ' Date parts are not zero-padded, so 9:05 is written as "Ora:9:5". Erl reads numeric
            ' statement labels; no statement here has one, so it logs 0.
            System.IO.File.AppendAllText(logFileName, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub


    Private Sub DataGridView1_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Clicking any row but the last copies its name into TextBox1 and turns delete on. It also
        ' turns add off until TextBox2 changes again. Clicking the last row only turns delete off
        ' and leaves TextBox1 as it was.
        If DataGridView1.CurrentRow.Index <> DataGridView1.RowCount - 1 Then
            Button3.Enabled = False
            TextBox1.Text = DataGridView1.CurrentRow.Cells(0).Value.ToString
            If TextBox2.Text <> "" Then Button2.Enabled = True
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    Private Sub TextBox2_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox2.TextChanged
        ' Add needs only a new name, but rename also needs a name picked in TextBox1.
        If Not TextBox2.Text = "" Then
            If Not TextBox1.Text = "" Then
                Button2.Enabled = True
            End If
            Button3.Enabled = True
        Else
            Button2.Enabled = False
            Button3.Enabled = False
        End If
    End Sub

    Private Sub elimina()
        On Error GoTo no
        ' Nothing is touched unless the user answers Yes.
        If MsgBox("Eliminare il pagamento " & TextBox1.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If (objConnection.State = ConnectionState.Closed) Then
                objConnection.Open()
            End If
            ' Single quotes are doubled so the name fits inside the quoted SQL literal, e.g.
            ' O'Neil becomes O''Neil. The text box is restored afterwards. Every row with that
            ' name is deleted.
            TextBox1.Text = TextBox1.Text.Replace("'", "''")
            Dim strSQL As String = "DELETE FROM Pagamento WHERE Nome = '" & TextBox1.Text & "'"
            Dim objCommand As OleDbCommand = New OleDbCommand(strSQL, objConnection)
            ' The statement is run through ExecuteScalar, and the returned value is not used.
            Dim Rs As OleDbDataAdapter = objCommand.ExecuteScalar
            TextBox1.Text = TextBox1.Text.Replace("''", "'")
            If (objConnection.State = ConnectionState.Open) Then
                objConnection.Close()
            End If
        End If
no:
        If Err.Number Then
            MsgBox("Unexpected error " & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logFileName As String
            logFileName = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(logFileName, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        elimina()
        ' Clearing comes before reloading so the text boxes and buttons start empty over the new
        ' grid.
        cancella()
        riempi()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        modifica()
        cancella()
        riempi()
    End Sub

    Private Sub modifica()
        On Error GoTo no
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        ' The rename happens only when no other row already has the new name.
        Dim strSQL = "SELECT count(*) FROM Pagamento WHERE Nome=?"
        Dim objCommand As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        ' Parameters need no quoting, so the doubled quotes are undone for this value.
        objCommand.Parameters.AddWithValue("?", TextBox2.Text.Replace("''", "'"))
        Dim ID As Integer = objCommand.ExecuteScalar
        ' A rename is allowed when no row has the new name, or when old and new differ only in
        ' letter case. For example, "contanti" to "Contanti" goes through even if the count finds
        ' the old row itself.
        Dim libero As Boolean = (ID = 0 Or StrComp(TextBox1.Text, TextBox2.Text, CompareMethod.Text) = 0)
        If libero Then
            ' Every row holding the old name gets the new one.
            strSQL = "UPDATE Pagamento SET Nome='" & TextBox2.Text & "' WHERE Nome='" & TextBox1.Text & "'"
            objCommand = New OleDbCommand(strSQL, objConnection)
            Dim Rs As OleDbDataAdapter = objCommand.ExecuteScalar
        End If
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        If libero Then
            MsgBox("Il pagamento è stato modificato.", MsgBoxStyle.Information)
        Else
            MsgBox("Il pagamento è già presente.", MsgBoxStyle.Exclamation)
        End If
        ' Rename stays off until a row is picked again.
        Button2.Enabled = False
no:
        If Err.Number Then
            MsgBox("Unexpected error " & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logFileName As String
            logFileName = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(logFileName, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    Private Sub cancella()
        ' Setting TextBox2 to empty fires its TextChanged handler, which turns Button2 and Button3
        ' off when the text really changed.
        Button1.Enabled = False
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        salva()
        cancella()
        riempi()
    End Sub
    Private Sub salva()
        On Error GoTo no
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        ' The escaped name is used in both the count and the insert, so both see the same literal.
        Dim strSQL As String = "SELECT count(*) FROM Pagamento WHERE Nome='" & TextBox2.Text & "'"
        Dim objCommand As OleDbCommand
        objCommand = New OleDbCommand(strSQL, objConnection)
        Dim objReader As OleDbDataReader
        objReader = objCommand.ExecuteReader
        objReader.Read()
        Dim ID As Integer = objReader(0)
        objReader.Close()

        ' A name is inserted only when the count finds no row with it, which keeps the list free
        ' of repeats.
        If ID = 0 Then
            strSQL = "INSERT INTO Pagamento (Nome) VALUES ('" & TextBox2.Text & "')"
            Dim objCommand1 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
            Dim Rs As OleDbDataAdapter = objCommand1.ExecuteScalar
            MsgBox("Pagamento salvato.", MsgBoxStyle.Information)
        Else
            MsgBox("Il pagamento è già presente.", MsgBoxStyle.Exclamation)
        End If
        ' Restores the typed name before the connection is closed and the message is already
        ' shown.
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
no:
        If Err.Number Then
            MsgBox("Unexpected error " & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logFileName As String
            logFileName = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(logFileName, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

End Class
