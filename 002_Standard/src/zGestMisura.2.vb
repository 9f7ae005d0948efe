' Keeps a list of unit-of-measure names in the MySQL table Misura, shown in a grid with two text
' boxes for editing. On load, riempi fills the grid. Clicking a row copies its name into TextBox1,
' which picks the row to delete or rename, and TextBox2 holds the new name to insert or rename to.
' Each button runs its database action, then cancella empties both boxes and riempi reloads the
' grid, so the grid matches the table after every action. The database methods open the shared
' connection when it is closed and close it when done, and they report errors in a message box and
' in a line appended to Error.log in the startup folder.
Imports System.Data.OleDb
Imports System.IO
Imports MySql.Data.MySqlClient

Public Class zGestMisura
    ''' <summary>
    ''' Both connection strings are built from text boxes on Principale when this form is
    ''' constructed, so later edits to those boxes do not reach this form. This one uses the Jet OLE
    ''' DB provider on the file path in TextBox5.
    ''' </summary>
    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Shared by every database method here; each opens it when it is closed and closes it before
    ''' returning.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Private Sub GestTipologia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataGridView1.Rows.Clear()
        riempi()
    End Sub
    ''' <summary>
    ''' Counts first so the grid can get all its rows in one Rows.Add, then fills column 0 from a
    ''' second query. Example: with 3 names, Label1 shows "N° 3", three rows are added, and cells 0
    ''' to 2 get the names. With 0 names no rows are added and the loop (0 To -1) does not run.
    ''' </summary>
    Private Sub riempi()
        On Error GoTo ErrorHandler
        DataGridView1.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim c As String
        c = "SELECT count(*) FROM Misura "
        Dim objCommand3 As New MySqlCommand(c, objConnection)
        Dim dr3 As MySqlDataReader = objCommand3.ExecuteReader()
        dr3.Read()
        Dim r As Integer
        r = dr3(0)
        Label1.Text = "N° " & r
        ' The count reader must be closed before the next ExecuteReader, because a MySqlConnection
        ' allows only one open reader at a time.
        dr3.Close()

        Dim a As String
        a = "SELECT Nome FROM Misura "
        Dim objCommand As New MySqlCommand(a, objConnection)
        Dim dr As MySqlDataReader = objCommand.ExecuteReader()
        If r > 0 Then
            DataGridView1.Rows.Add(r)
        End If

        ' At most r names are read. If the SELECT returns fewer rows than the count, the loop
        ' stops early and the remaining rows stay blank.
        For i As Integer = 0 To r - 1
            If Not dr.Read() Then Exit For
            DataGridView1.Rows(i).Cells(0).Value = dr.Item(0).ToString
        Next
        dr.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number.Equals(0) = False Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log date is day/month/year and minutes are not padded, so 9:07 is written as
            ' "9:7".
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
            Exit Sub
        End If
        Exit Sub
' Reached on any runtime error after On Error GoTo. It closes the connection if it is open,
' reports and logs the error, then clears Err so the next call starts with Err.Number 0.
ErrorHandler:
        If Err.Number.Equals(0) = False Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
            Err.Clear()
        Else
            Err.Clear()
        End If
    End Sub
    ''' <summary>
    ''' The grid's last row is treated as not selectable: delete is disabled and TextBox1 keeps its
    ''' old value. For any other row, the name goes into TextBox1 and save is disabled, but typing
    ''' into TextBox2 enables it again.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.CurrentRow.Index = DataGridView1.RowCount - 1 Then
            Button1.Enabled = False
            Exit Sub
        End If
        Button3.Enabled = False
        TextBox1.Text = DataGridView1.CurrentRow.Cells(0).Value.ToString
        Button1.Enabled = True
    End Sub
    ''' <summary>
    ''' Rename (Button2) needs both a selected name in TextBox1 and a new name. Save (Button3) needs
    ''' only the new name. An empty TextBox2 disables both.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If TextBox2.Text = "" Then
            Button2.Enabled = False
            Button3.Enabled = False
            Exit Sub
        End If
        If TextBox1.Text <> "" Then
            Button2.Enabled = True
        End If
        Button3.Enabled = True
    End Sub
    ''' <summary>
    ''' Answering No returns before the connection is opened. The DELETE matches on the name in
    ''' TextBox1, so every row with that name is removed.
    ''' </summary>
    Private Sub elimina()
        On Error GoTo ErrorHandler
        If MsgBox("Eliminare l'unità di misura " & TextBox1.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim c As String
        c = "DELETE FROM Misura WHERE Nome = @Nome"
        Dim objCommand3 As New MySqlCommand(c, objConnection)
        objCommand3.Parameters.AddWithValue("@Nome", TextBox1.Text)
        Dim MyData3 As MySqlDataAdapter
        MyData3 = objCommand3.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number.Equals(0) = False Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
            Exit Sub
        End If
        Exit Sub
ErrorHandler:
        If Err.Number.Equals(0) = False Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
            Err.Clear()
        Else
            Err.Clear()
        End If
    End Sub
    ''' <summary>
    ''' The grid is cleared and reloaded even when the deletion was declined or failed.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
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
    ''' Renames the row named in TextBox1 to the name in TextBox2, after a duplicate check on the
    ''' new name.
    ''' </summary>
    Private Sub modifica()
        On Error GoTo ErrorHandler
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The new name is counted first, and the UPDATE runs only when no other row has it yet.
        Dim objCommandC As New MySqlCommand("SELECT count(*) FROM Misura WHERE Nome=@NomeNuovo", objConnection)
        objCommandC.Parameters.AddWithValue("@NomeNuovo", TextBox2.Text)
        ' The StrComp test lets a case-only rename through. Example: renaming "kg" to "KG" passes
        ' even if the count finds a match, because Text comparison treats the two as equal.
        ' Renaming "l" to "lt" while "lt" exists gives count 1 and different names, so the message
        ' is shown and the method returns.
        If CInt(objCommandC.ExecuteScalar()) > 0 And StrComp(TextBox1.Text, TextBox2.Text, CompareMethod.Text) <> 0 Then
            MsgBox("L'unità di misura è già presente.", MsgBoxStyle.Exclamation)
            ' Closed here because Exit Sub skips the close further down.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Exit Sub
        End If
        Dim SQL = "UPDATE Misura SET Nome=@NomeNuovo WHERE Nome=@Nome"
        Dim objCommand As New MySqlCommand(SQL, objConnection)
        objCommand.Parameters.AddWithValue("@NomeNuovo", TextBox2.Text)
        objCommand.Parameters.AddWithValue("@Nome", TextBox1.Text)
        Dim MyData As MySqlDataAdapter
        MyData = objCommand.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        MsgBox("L'unità di misura è stata modificata.", MsgBoxStyle.Information)
        ' Rename stays disabled until TextBox2 changes again.
        Button2.Enabled = False
        If Err.Number.Equals(0) = False Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
            Exit Sub
        End If
        Exit Sub
ErrorHandler:
        If Err.Number.Equals(0) = False Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
            Err.Clear()
        Else
            Err.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Clearing TextBox2 when it holds text fires TextChanged, which disables Button2 and Button3.
    ''' Button1 keeps its state.
    ''' </summary>
    Private Sub cancella()
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        salva()
        cancella()
        riempi()
    End Sub
    ''' <summary>
    ''' Inserts the name in TextBox2 only when no row already has it; otherwise it shows a message
    ''' and writes nothing.
    ''' </summary>
    Private Sub salva()
        On Error GoTo ErrorHandler
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The match is done by MySQL, so whether "Kg" and "kg" count as the same depends on the
        ' column's collation.
        Dim SQL As String = "SELECT count(*) FROM Misura WHERE Nome=@Nome"
        Dim objCommand As New MySqlCommand(SQL, objConnection)
        objCommand.Parameters.AddWithValue("@Nome", TextBox2.Text)
        Dim dr As MySqlDataReader = objCommand.ExecuteReader()
        dr.Read()
        Dim N As Integer = dr(0)
        dr.Close()
        ' With a count of 0 the INSERT runs and the saved message follows. A failure inside this
        ' block jumps to ErrorHandler before the message.
        If N = 0 Then
            SQL = "INSERT INTO Misura (Nome) VALUES (@Nome)"
            Dim objCommand2 As New MySqlCommand(SQL, objConnection)
            objCommand2.Parameters.AddWithValue("@Nome", TextBox2.Text)
            Dim MyData As MySqlDataAdapter
            MyData = objCommand2.ExecuteScalar
            MsgBox("Unità di misura salvata.", MsgBoxStyle.Information)
        Else
            MsgBox("L'unità di misura è già presente.", MsgBoxStyle.Exclamation)
        End If
        ' The connection is closed on both the insert path and the duplicate path before
        ' returning.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number.Equals(0) = False Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
            Exit Sub
        End If
        Exit Sub
ErrorHandler:
        If Err.Number.Equals(0) = False Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
            Err.Clear()
        Else
            Err.Clear()
        End If
    End Sub
End Class
