' Keeps the Misura table of a Jet database in step with a grid of unit names, and lets the user
' add, rename or delete one name at a time. A grid click copies the chosen name into TextBox1, and
' TextBox2 holds a new name; TextChanged and CellClick switch the three buttons on or off from
' what those boxes hold. Each button runs its database step, then clears both boxes with cancella,
' then reloads the grid with riempi. All steps share the one connection field, opening it when
' closed and closing it when done, and report errors by message box and an Error.log file.
Imports System.Data.OleDb

Public Class GestMisura
    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when this form instance is created,
    ''' so a later change to that box does not reach an already open form.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    Private Sub GestTipologia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataGridView1.Rows.Clear()
        riempi()
    End Sub
    Private Sub riempi()
        On Error GoTo ErrorHandler
        Dim cbCommand, cmCommand As OleDbCommand
        Dim drReader, drReaderC As OleDbDataReader
        Dim strSql As String
        Dim RecordCount, i As Integer
        DataGridView1.Rows.Clear()
        ' The connection is opened only when closed. If an error skips the Close below, the error
        ' handler closes the readers and the connection.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The count is read first so the grid can be sized before the names are read, and Label1
        ' shows it, e.g. 3 rows give "N° 3".
        strSql = "SELECT count(*) FROM Misura "
        cmCommand = New OleDbCommand(strSql, objConnection)
        drReaderC = cmCommand.ExecuteReader
        drReaderC.Read()
        RecordCount = drReaderC(0)
        Label1.Text = "N° " & RecordCount
        drReaderC.Close()
        strSql = "SELECT Nome FROM Misura "
        cbCommand = New OleDbCommand(strSql, objConnection)
        drReader = cbCommand.ExecuteReader
        ' DataGridViewRowCollection.Add(count) throws for a count below 1, so an empty table adds
        ' no rows and leaves only the grid's own new row.
        If RecordCount > 0 Then
            DataGridView1.Rows.Add(RecordCount)
        End If
        ' Each pass reads one row, and the fill stops early if the second query returns fewer rows
        ' than the count.
        For i = 0 To RecordCount - 1
            If Not drReader.Read() Then Exit For
            DataGridView1.Rows(i).Cells(0).Value = drReader(0).ToString()
        Next
        drReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            Dim strVar() As String = New String() {"Unexpected error", Str(Err.Number), " in Form ", Me.Name.ToString, vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(String.Concat(strVar))
            Dim ErrFile As String = Application.StartupPath & "\Error.log"
            Dim Messaggio() As String = New String() {Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            IO.File.AppendAllText(ErrFile, String.Concat(Messaggio))
            Exit Sub
        End If
        Exit Sub
    ErrorHandler:
        ' The handler shows the error number and form name, then appends one line to Error.log in
        ' the application folder. Minutes and hours are not zero-padded, so 14:07 is written as
        ' "14:7". The still-open readers and the connection are closed here so that the next
        ' riempi call finds the connection closed and reopens it.
        If Err.Number <> 0 Then
            Dim strVar() As String = New String() {"Unexpected error", Str(Err.Number), " in Form ", Me.Name.ToString, vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(String.Concat(strVar))
            Dim ErrFile As String = Application.StartupPath & "\Error.log"
            Dim Messaggio() As String = New String() {Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            IO.File.AppendAllText(ErrFile, String.Concat(Messaggio))
            If drReaderC IsNot Nothing AndAlso Not drReaderC.IsClosed Then drReaderC.Close()
            If drReader IsNot Nothing AndAlso Not drReader.IsClosed Then drReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Exit Sub
        End If
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Clicking the placeholder new row never selects a unit; it only disables Elimina.
        If Not DataGridView1.CurrentRow.IsNewRow Then
            ' Picking an existing row disables Button3, the salva button, until TextBox2 changes
            ' again, and makes the picked name the target of Button1 and Button2.
            Button3.Enabled = False
            TextBox1.Text = DataGridView1.CurrentRow.Cells(0).Value.ToString
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        ' Button2 (rename) needs both an old name in TextBox1 and a new one in TextBox2, while
        ' Button3 (add) needs only TextBox2. Emptying TextBox2 turns both off, and that is how
        ' cancella disables them.
        If TextBox2.Text <> "" Then
            If TextBox1.Text <> "" Then Button2.Enabled = True
            Button3.Enabled = True
        Else
            Button2.Enabled = False
            Button3.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Deletes every Misura row whose Nome equals TextBox1, after a Yes/No prompt; answering No
    ''' skips the database entirely.
    ''' </summary>
    Private Sub elimina()
        On Error GoTo ErrorHandler
        Dim cmdToExecute As String
        Dim cmCommand As OleDbCommand
        Dim MyA As OleDbDataAdapter
        If MsgBox("Eliminare l'unità di misura " & TextBox1.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            ' OLE DB binds "?" markers by position, not by the name given to AddWithValue, so the
            ' single parameter fills the one marker.
            cmdToExecute = "DELETE FROM Misura WHERE Nome = ?"
            cmCommand = New OleDbCommand(cmdToExecute, objConnection)
            cmCommand.Parameters.AddWithValue("@Nome", TextBox1.Text)
            ' ExecuteScalar runs the DELETE as well; a statement with no result set gives no
            ' value, so MyA ends up with nothing useful.
            MyA = cmCommand.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
        If Err.Number <> 0 Then
            Dim strVar() As String = New String() {"Unexpected error", Str(Err.Number), " in Form ", Me.Name.ToString, vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(String.Concat(strVar))
            Dim ErrFile As String = Application.StartupPath & "\Error.log"
            Dim Messaggio() As String = New String() {Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            IO.File.AppendAllText(ErrFile, String.Concat(Messaggio))
            Exit Sub
        End If
        Exit Sub
    ErrorHandler:
        ' Same report as in riempi: message box plus one appended line in Error.log. Unlike that
        ' handler, no reader is open here to close.
        If Err.Number <> 0 Then
            Dim strVar() As String = New String() {"Unexpected error", Str(Err.Number), " in Form ", Me.Name.ToString, vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(String.Concat(strVar))
            Dim ErrFile As String = Application.StartupPath & "\Error.log"
            Dim Messaggio() As String = New String() {Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            IO.File.AppendAllText(ErrFile, String.Concat(Messaggio))
            Exit Sub
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The order matters: elimina reads TextBox1 before cancella empties it, and riempi then
        ' redraws the grid from the table. cancella and riempi run even when the user answers No.
        elimina()
        cancella()
        riempi()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        modifica()
        cancella()
        riempi()
    End Sub
    ''' <summary>
    ''' Renames the unit in TextBox1 to the text in TextBox2, touching every row whose Nome matches
    ''' the old name.
    ''' </summary>
    Private Sub modifica()
        On Error GoTo ErrorHandler
        Dim cmCommand As OleDbCommand
        Dim MyA As OleDbDataAdapter
        Dim cmdToExecute
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmdToExecute = "UPDATE Misura SET Nome=? WHERE Nome=?"
        cmCommand = New OleDbCommand(cmdToExecute, objConnection)
        ' The new name must be added first and the old name second, because the markers are bound
        ' by position: the first "?" is in SET and the second in WHERE. Swapping these lines would
        ' rename the new value back to the old one.
        cmCommand.Parameters.AddWithValue("@NuovoNome", TextBox2.Text)
        cmCommand.Parameters.AddWithValue("@Nome", TextBox1.Text)
        MyA = cmCommand.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The confirmation appears whatever number of rows the UPDATE touched, including zero.
        MsgBox("L'unità di misura è stata modificata.", MsgBoxStyle.Information)
        ' Turning Button2 off here stops a second rename with the same pair of names; cancella
        ' then also clears both boxes.
        Button2.Enabled = False
        If Err.Number <> 0 Then
            Dim strVar() As String = New String() {"Unexpected error", Str(Err.Number), " in Form ", Me.Name.ToString, vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(String.Concat(strVar))
            Dim ErrFile As String = Application.StartupPath & "\Error.log"
            Dim Messaggio() As String = New String() {Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            IO.File.AppendAllText(ErrFile, String.Concat(Messaggio))
            Exit Sub
        End If
        Exit Sub
    ErrorHandler:
        ' The report matches the other handlers: error number and form name in a message box, and
        ' a dated line with Err.Erl and the description in Error.log.
        If Err.Number <> 0 Then
            Dim strVar() As String = New String() {"Unexpected error", Str(Err.Number), " in Form ", Me.Name.ToString, vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(String.Concat(strVar))
            Dim ErrFile As String = Application.StartupPath & "\Error.log"
            Dim Messaggio() As String = New String() {Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            IO.File.AppendAllText(ErrFile, String.Concat(Messaggio))
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Setting TextBox2 to "" fires TextBox2_TextChanged, which disables Button2 and Button3;
    ''' clearing TextBox1 has no handler of its own here.
    ''' </summary>
    Private Sub cancella()
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' salva reads TextBox2 before cancella clears it, and riempi then shows the new row and
        ' count.
        salva()
        cancella()
        riempi()
    End Sub
    ''' <summary>
    ''' Adds the name in TextBox2 as a new unit, but only if no row already has exactly that Nome.
    ''' </summary>
    Private Sub salva()
        On Error GoTo ErrorHandler
        Dim cbCommand, cmCommand As OleDbCommand
        Dim drReader As OleDbDataReader
        Dim cmdToExecute, strSql As String
        Dim MyA As OleDbDataAdapter
        Dim RecordCount As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The duplicate check runs on the same open connection just before the INSERT. If "kg" is
        ' already stored, the count is 1 and the exclamation box appears; if it is absent, the
        ' count is 0 and the row is inserted.
        strSql = "SELECT count(*) FROM Misura WHERE Nome=?"
        cmCommand = New OleDbCommand(strSql, objConnection)
        cmCommand.Parameters.AddWithValue("@Nome", TextBox2.Text)
        drReader = cmCommand.ExecuteReader
        drReader.Read()
        ' The first column of the single count row is converted to Integer when it is stored in
        ' RecordCount.
        RecordCount = drReader(0)
        drReader.Close()
        If RecordCount = 0 Then
            cmdToExecute = "INSERT INTO Misura (Nome) VALUES (?)"
            cbCommand = New OleDbCommand(cmdToExecute, objConnection)
            cbCommand.Parameters.AddWithValue("@Nome", TextBox2.Text)
            MyA = cbCommand.ExecuteScalar
            MsgBox("Unità di misura salvata.", MsgBoxStyle.Information)
        Else
            MsgBox("L'unità di misura è già presente.", MsgBoxStyle.Exclamation)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            Dim strVar() As String = New String() {"Unexpected error", Str(Err.Number), " in Form ", Me.Name.ToString, vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(String.Concat(strVar))
            Dim ErrFile As String = Application.StartupPath & "\Error.log"
            Dim Messaggio() As String = New String() {Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            IO.File.AppendAllText(ErrFile, String.Concat(Messaggio))
            Exit Sub
        End If
        Exit Sub
    ErrorHandler:
        ' The same message box and Error.log line as the other handlers. This handler closes
        ' neither drReader nor the connection, so the next step finds the connection in whatever
        ' state the error left.
        If Err.Number <> 0 Then
            Dim strVar() As String = New String() {"Unexpected error", Str(Err.Number), " in Form ", Me.Name.ToString, vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(String.Concat(strVar))
            Dim ErrFile As String = Application.StartupPath & "\Error.log"
            Dim Messaggio() As String = New String() {Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            IO.File.AppendAllText(ErrFile, String.Concat(Messaggio))
            Exit Sub
        End If
    End Sub
End Class
