' Form for keeping the list of payment names in the Pagamento table: it shows them in a grid and
' lets the user add, rename or delete one. Every database routine opens the one shared connection
' if it is closed and closes it before returning. Each button runs its database routine, then
' cancella to empty both text boxes, then riempi to reload the grid, so the grid shows the table
' as it is after the change. TextBox1 holds the name picked from the grid (the old name) and
' TextBox2 the typed new name. Runtime errors jump to a Message label that shows a notice and
' appends a line to Error.log in the startup folder.
Imports System.Data.OleDb
Imports System.IO
Public Class GestPagamento
    ''' <summary>
    ''' The connection string is built when the form is constructed, from the path text in
    ''' Standard.Principale.TextBox5, so later edits to that box do not reach this form.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection _
("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Standard.Principale.TextBox5.Text & ";Persist Security Info=False")

    ''' <summary>
    ''' Runs on the form's Load event and fills the grid once before the user can act.
    ''' </summary>
    Private Sub GestTipologia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.DataGridView1.Rows.Clear()
        riempi()
    End Sub
    ''' <summary>
    ''' Fills the grid in two passes: a count query sizes the grid and the label, then a name query
    ''' fills column 0 row by row. With 3 rows in Pagamento, Label1 reads "N° 3", three blank rows
    ''' are added, and i runs 0 to 2.
    ''' </summary>
    Private Sub riempi()
        ' Any runtime error from here on jumps to Message, which closes whichever reader and
        ' connection are still open before logging.
        On Error GoTo Message
        Me.DataGridView1.Rows.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strsql As String
        strsql = "SELECT count(*) FROM Pagamento "
        Dim mycmd As New OleDbCommand(strsql, objConnection)
        Dim myReader As OleDbDataReader
        myReader = mycmd.ExecuteReader

        myReader.Read()
        Dim tot As Integer = myReader(0)
        Me.Label1.Text = "N° " & tot
        myReader.Close()

        strsql = "SELECT Nome FROM Pagamento "
        Dim comando As New OleDbCommand(strsql, objConnection)
        Dim lettore As OleDbDataReader
        lettore = comando.ExecuteReader

        ' DataGridView.Rows.Add(count) throws when count is below 1, so an empty table skips the
        ' add and leaves the grid empty.
        If tot > 0 Then
            Me.DataGridView1.Rows.Add(tot)
        End If

        ' This assumes both queries see the same number of rows. If fewer names come back, the
        ' fill stops at the last one.
        For i As Integer = 0 To tot - 1 Step 1
            If Not lettore.Read() Then Exit For
            Me.DataGridView1.Rows.Item(i).Cells(0).Value = lettore(0).ToString
        Next
        lettore.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Const errlogfile As String = "\Error.log"
            ' The log line writes day/month/year and hour:minute without zero padding, so minute 7
            ' appears as "7", followed by the error number, Erl(), the form name and the error
            ' description.
            File.AppendAllText(Application.StartupPath & errlogfile, "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
' Reached both by a jump on error and by falling through after a normal run; the IsClosed and
' State checks make the cleanup do nothing in the second case.
Message:
        ' A reader is still Nothing when the error happened before its ExecuteReader returned, so
        ' it is tested before IsClosed.
        If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
        If lettore IsNot Nothing AndAlso Not lettore.IsClosed Then lettore.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Const errlogfile As String = "\Error.log"
            File.AppendAllText(Application.StartupPath & errlogfile, "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Clicking any row except the last loads its name into TextBox1 as the old name, turns on
    ''' delete (Button1) and turns off add (Button3). With 4 rows (indices 0 to 3), clicking index 3
    ''' only disables delete.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If Me.DataGridView1.CurrentRow.Index <> Me.DataGridView1.RowCount - 1 Then
            Me.Button3.Enabled = False

            Me.TextBox1.Text = Me.DataGridView1.CurrentRow.Cells(0).Value.ToString
            Me.Button1.Enabled = True
        Else
            Me.Button1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Add (Button3) needs only a new name; rename (Button2) also needs an old name in TextBox1.
    ''' Emptying TextBox2 turns both off.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If Me.TextBox2.Text <> "" Then
            If Me.TextBox1.Text <> "" Then
                Me.Button2.Enabled = True
            End If
            Me.Button3.Enabled = True
        Else
            Me.Button2.Enabled = False
            Me.Button3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Deletes after a Yes answer; on No the database is not opened. The WHERE clause removes every
    ''' row whose Nome equals TextBox1.
    ''' </summary>
    Private Sub elimina()
        On Error GoTo Message

        If MsgBox("Eliminare il pagamento " & Me.TextBox1.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim strsql As String
            strsql = "DELETE FROM Pagamento WHERE Nome = ?"
            Dim comando As New OleDbCommand(strsql, objConnection)
            ' OLE DB matches "?" placeholders by the order parameters are added; the "?" name
            ' passed here is not used for matching.
            comando.Parameters.AddWithValue("?", Me.TextBox1.Text)
            Dim lettore As OleDbDataAdapter

            lettore = comando.ExecuteScalar

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Const errlogfile As String = "\Error.log"
            File.AppendAllText(Application.StartupPath & errlogfile, "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
Message:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Const errlogfile As String = "\Error.log"
            File.AppendAllText(Application.StartupPath & errlogfile, "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Order matters: the delete reads TextBox1 before cancella empties it, and riempi runs last so
    ''' the grid no longer shows the removed name.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        elimina()
        cancella()
        riempi()
    End Sub

    ''' <summary>
    ''' As with delete, modifica must read both text boxes before cancella clears them.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        modifica()
        cancella()
        riempi()
    End Sub

    ''' <summary>
    ''' Renames the old name in TextBox1 to the new name in TextBox2, refusing when the new name
    ''' already belongs to another row.
    ''' </summary>
    Private Sub modifica()
        On Error GoTo Message
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strmodello As Object
        ' The rename happens only when no other row already has the new name.
        Dim cerca As New OleDbCommand("SELECT count(*) FROM Pagamento WHERE Nome=?", objConnection)
        cerca.Parameters.AddWithValue("?", Me.TextBox2.Text)
        ' The rename is allowed when no row has the new name, or when old and new differ only in
        ' letter case (StrComp with Text compares ignoring case). Renaming "contanti" to
        ' "Contanti" passes through the second test even if the count finds the existing row.
        Dim libero As Boolean = (cerca.ExecuteScalar = 0 Or StrComp(Me.TextBox1.Text, Me.TextBox2.Text, CompareMethod.Text) = 0)
        If libero Then
            strmodello = "UPDATE Pagamento SET Nome=? WHERE Nome=?"
            Dim comando As New OleDbCommand(strmodello, objConnection)
            comando.Parameters.AddWithValue("?", Me.TextBox2.Text)
            ' Parameters are added in placeholder order: first the new value for SET, then the old
            ' name for WHERE.
            comando.Parameters.AddWithValue("?", Me.TextBox1.Text)
            Dim lettore As OleDbDataAdapter
            lettore = comando.ExecuteScalar
        End If

        ' The connection is closed before the message box, so it is not held open while the dialog
        ' waits for the user.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If libero Then
            MsgBox("Il pagamento è stato modificato.", MsgBoxStyle.Information)
        Else
            MsgBox("Il pagamento è già presente.", MsgBoxStyle.Exclamation)
        End If
        ' Rename is turned off after every attempt, successful or refused, until TextBox2 changes
        ' again.
        Me.Button2.Enabled = False
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Const errlogfile As String = "\Error.log"
            File.AppendAllText(Application.StartupPath & errlogfile, "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
Message:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Const errlogfile As String = "\Error.log"
            File.AppendAllText(Application.StartupPath & errlogfile, "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Emptying TextBox2 raises its TextChanged handler, which disables rename and add until a new
    ''' name is typed.
    ''' </summary>
    Private Sub cancella()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
    End Sub

    ''' <summary>
    ''' salva reads TextBox2 before cancella empties it; riempi then shows the new row.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        salva()
        cancella()
        riempi()
    End Sub

    ''' <summary>
    ''' Adds TextBox2 as a new payment name only when no row already has that exact name; unlike
    ''' modifica there is no old name, so no case exception applies.
    ''' </summary>
    Private Sub salva()
        On Error GoTo Message
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strsql As String
        strsql = "SELECT count(*) FROM Pagamento WHERE Nome=?"
        Dim mycmd As New OleDbCommand(strsql, objConnection)
        mycmd.Parameters.AddWithValue("?", Me.TextBox2.Text)

        Dim myReader As OleDbDataReader
        ' The count is read through a data reader that must be closed before the INSERT runs on
        ' the same connection.
        myReader = mycmd.ExecuteReader
        myReader.Read()
        Dim num As Integer = myReader(0)
        myReader.Close()

        ' num is 0 only when the name is absent; any count above 0 shows the "already present"
        ' message and writes nothing.
        If num = 0 Then
            strsql = "INSERT INTO Pagamento (Nome) VALUES (?)"
            Dim comando As New OleDbCommand(strsql, objConnection)
            comando.Parameters.AddWithValue("?", Me.TextBox2.Text)
            Dim lettore As OleDbDataAdapter
            lettore = comando.ExecuteScalar
            MsgBox("Pagamento salvato.", MsgBoxStyle.Information)
        Else
            MsgBox("Il pagamento è già presente.", MsgBoxStyle.Exclamation)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Const errlogfile As String = "\Error.log"
            File.AppendAllText(Application.StartupPath & errlogfile, "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
Message:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Const errlogfile As String = "\Error.log"
            File.AppendAllText(Application.StartupPath & errlogfile, "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
End Class
