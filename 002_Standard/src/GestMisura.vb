''' <summary>
''' Maintains the Misura table of an Access database through a form: a grid lists the Nome values,
''' and three buttons insert, rename or delete one name. Each button handler runs its database step,
''' then cancella to clear the inputs and riempi to reload the grid, so the grid is rebuilt from the
''' table after every action. TextBox1 holds the name picked in the grid and TextBox2 the new name
''' typed; the CellClick and TextChanged handlers turn Button1, Button2 and Button3 on or off as
''' those inputs are filled. All database methods share one connection, opening it only when it is
''' Closed, and append failures to Error.log in the startup folder.
''' </summary>
Public Class GestMisura

    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when this form instance is created,
    ''' so changing that text box later does not affect a form already built.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
 "Data Source=" & Principale.TextBox5.Text & ";" & "Persist Security Info=False")

    Private Sub GestMisura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataGridView1.Rows.Clear()
        riempi()
    End Sub
    Private Sub riempi()
        On Error GoTo L0

        DataGridView1.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim SQL As String = "SELECT count(*) FROM Misura "
        Dim insertCommand1 As New OleDb.OleDbCommand(SQL, objConnection)
        Dim Number9 As OleDb.OleDbDataReader = insertCommand1.ExecuteReader
        Number9.Read()
        Dim conta As Integer = Number9.Item(0)
        ' For example, three rows in Misura show "N° 3".
        Label1.Text = "N° " & conta
        ' This reader is closed before the second command runs, because both commands share the
        ' same connection.
        Number9.Close()
        SQL = "SELECT Nome FROM Misura "
        Dim insertCommand As New OleDb.OleDbCommand(SQL, objConnection)
        Dim Rdr8 As OleDb.OleDbDataReader = insertCommand.ExecuteReader
        ' Rows.Add with a count creates that many empty rows at once and rejects a count below
        ' one, hence the guard for an empty table.
        If conta > 0 Then DataGridView1.Rows.Add(conta)

        ' The loop reads at most conta rows, as counted by the first query, and stops early if the
        ' second query returns fewer.
        For i As Integer = 0 To conta - 1

            If Not Rdr8.Read() Then Exit For
            ' Names are placed in the order the reader returns them; the query has no ORDER BY.
            DataGridView1.Rows(i).Cells(0).Value = Rdr8.Item(0).ToString

        Next
        Rdr8.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' On Error jumps here from any failing step; the connection is then closed, which also closes any
' reader still open, so the next call reopens it. On normal flow Err.Number is 0 and nothing
' is logged.
L0:
        If Err.Number <> 0 Then
            If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Each failure appends one line, and the date and time parts are not zero-padded, so
            ' 9:05 is written as 9:5.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString _
                   & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" _
                   & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number _
                   & " Line:" & Err.Erl & " in Form " & Me.Name.ToString _
                   & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' The last grid row is excluded: clicking it only disables Button1 and leaves TextBox1
        ' unchanged, so its cell value is never read.
        If DataGridView1.CurrentRow.Index <> DataGridView1.RowCount - 1 Then
            ' Picking an existing name disables insert; typing in TextBox2 again re-enables it
            ' through TextBox2_TextChanged.
            Button3.Enabled = False
            TextBox1.Text = DataGridView1.CurrentRow.Cells(0).Value.ToString
            If TextBox2.Text <> "" Then Button2.Enabled = True
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        ' Rename needs both the old and the new name, insert only the new one; an empty TextBox2
        ' turns both off.
        If TextBox2.Text <> "" Then
            If TextBox1.Text <> "" Then Button2.Enabled = True
            Button3.Enabled = True
        Else
            Button2.Enabled = False
            Button3.Enabled = False
        End If
    End Sub
    Private Sub elimina()

        On Error GoTo L0
        ' Nothing is opened when the user answers No, so the connection is used only on Yes.
        If MsgBox("Eliminare l'unità di misura " & TextBox1.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            ' Every row whose Nome equals TextBox1 is removed, so any duplicates of that name go
            ' together.
            Dim SQL As String = "DELETE FROM Misura WHERE Nome = ?"
            Dim insertCommand As New OleDb.OleDbCommand(SQL, objConnection)
            insertCommand.Parameters.AddWithValue("?", TextBox1.Text)
            Dim daResult As OleDb.OleDbDataAdapter = insertCommand.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
L0:
        ' This handler does not close the connection; the next method simply reuses it, since each
        ' one opens only when the state is Closed.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")

            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString _
                   & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" _
                   & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number _
                   & " Line:" & Err.Erl & " in Form " & Me.Name.ToString _
                   & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The order matters: the change runs first, cancella then clears the inputs and buttons,
        ' and riempi reloads the grid from the table.
        elimina()
        cancella()
        riempi()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        modifica()
        cancella()
        riempi()
    End Sub
    Private Sub modifica()
        On Error GoTo L0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The rename happens only when no other row already has the new name.
        Dim conta As New OleDb.OleDbCommand("SELECT count(*) FROM Misura WHERE Nome=?", objConnection)
        conta.Parameters.AddWithValue("?", TextBox2.Text)
        ' StrComp with CompareMethod.Text ignores case, so a change of case only, such as "kg" to
        ' "KG", passes even when the count is above zero.
        If CInt(conta.ExecuteScalar) > 0 And StrComp(TextBox1.Text, TextBox2.Text, CompareMethod.Text) <> 0 Then
            MsgBox("L'unità di misura è già presente.", MsgBoxStyle.Exclamation)
            ' The connection is closed here because Exit Sub skips the close further down.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Exit Sub
        End If
        Dim SQL = "UPDATE Misura SET Nome=? WHERE Nome=?"
        Dim insertCommand As New OleDb.OleDbCommand(SQL, objConnection)
        ' OleDb parameters are matched by position, so the new name must be added before the old
        ' one to fit the order of the ? marks.
        insertCommand.Parameters.AddWithValue("?", TextBox2.Text)
        insertCommand.Parameters.AddWithValue("?", TextBox1.Text)
        Dim daResult As OleDb.OleDbDataAdapter = insertCommand.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("L'unità di misura è stata modificata.", MsgBoxStyle.Information)
        ' Button2 stays off until a row is picked again and TextBox2 holds text.
        Button2.Enabled = False

L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")

            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString _
                   & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" _
                   & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number _
                   & " Line:" & Err.Erl & " in Form " & Me.Name.ToString _
                   & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    Private Sub cancella()
        Button1.Enabled = False
        ' Clearing TextBox2, when it was not already empty, raises TextChanged, which disables
        ' Button2 and Button3.
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        salva()
        cancella()
        riempi()
    End Sub
    Private Sub salva()
        On Error GoTo L0

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The insert below runs only when this count finds no row with the typed name, which keeps
        ' this form from adding a duplicate.
        Dim SQL As String = "SELECT count(*) FROM Misura WHERE Nome=?"
        Dim insertCommand As New OleDb.OleDbCommand(SQL, objConnection)
        insertCommand.Parameters.AddWithValue("?", TextBox2.Text)
        Dim Rdr As OleDb.OleDbDataReader = insertCommand.ExecuteReader
        Rdr.Read()
        Dim conta As Integer = Rdr.Item(0)
        Rdr.Close()
        If conta = 0 Then
            SQL = "INSERT INTO Misura (Nome) VALUES (?)"
            Dim insertCommand1 As New OleDb.OleDbCommand(SQL, objConnection)
            insertCommand1.Parameters.AddWithValue("?", TextBox2.Text)
            ' The INSERT returns no result set, so this line runs the command only for its effect
            ' on the table.
            Dim daResult As OleDb.OleDbDataAdapter = insertCommand1.ExecuteScalar
            MsgBox("Unità di misura salvata.", MsgBoxStyle.Information)
        Else
            MsgBox("L'unità di misura è già presente.", MsgBoxStyle.Exclamation)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")

            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString _
                   & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" _
                   & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number _
                   & " Line:" & Err.Erl & " in Form " & Me.Name.ToString _
                   & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

End Class
