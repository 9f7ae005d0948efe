' Maintains the list of unit-of-measure names in the MySQL table Misura, showing them in a grid
' and letting the user add, rename or delete one. The MySQL connection is a single form field that
' each operation opens when closed and closes when done. Each button handler runs its action, then
' cancella to reset the text boxes and buttons, then riempi to reload the grid from the table.
' Grid clicks and typing in TextBox2 decide which of the three buttons are enabled. Every data
' method traps errors with On Error GoTo, shows a message box and appends a line to Error.log in
' the startup folder.
Imports System.Threading
Imports System.Data
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Public Class zGestMisura
    ''' <summary>
    ''' The connection string is built once, when the form is created, from the path in
    ''' Principale.TextBox5.
    ''' </summary>
    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0" & ";Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' The server, database and credentials are read from Principale's text boxes only when the
    ''' form is created, so later edits there do not reach this connection.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    Private Sub zGestMisura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.DataGridView1.Rows.Clear()

        riempi()

    End Sub
    Private Sub riempi()
        ' On error, control jumps straight to error_, which closes the connection and with it any
        ' reader still open. Each method opens only when the state is Closed.
        On Error GoTo error_ 'abilita gestione errori da questo punto della procedura
        Me.DataGridView1.Rows.Clear()
        Dim quanteTip As Integer
        If Me.objConnection.State = ConnectionState.Closed Then Me.objConnection.Open()

        Dim objCommand As MySqlCommand
        Dim objDataReader As MySqlDataReader

        Dim cmdString As String

        ' The row count is read first so the grid rows can be added in a single call before the
        ' names are read.
        cmdString = "SELECT count(*) FROM Misura "
        Dim objCommandTotTip As MySqlCommand
        Dim objDataReaderTotTip As MySqlDataReader
        objCommandTotTip = New MySqlCommand(cmdString, objConnection)
        objDataReaderTotTip = objCommandTotTip.ExecuteReader()
        objDataReaderTotTip.Read()
        quanteTip = objDataReaderTotTip.Item(0)
        Me.Label1.Text = "N° " & quanteTip
        objDataReaderTotTip.Close()

        cmdString = "SELECT Nome FROM Misura "
        objCommand = New MySqlCommand(cmdString, objConnection)
        objDataReader = objCommand.ExecuteReader()
        ' Rows.Add with a count adds that many empty rows, so with 3 units rows 0 to 2 are created
        ' and the loop fills them; with 0 nothing is added.
        If quanteTip > 0 Then Me.DataGridView1.Rows.Add(quanteTip)
        For r As Integer = 0 To quanteTip - 1
            ' If the table has fewer rows than were counted, the loop stops and the remaining grid
            ' rows stay empty.
            If Not objDataReader.Read() Then Exit For
            Me.DataGridView1.Rows(r).Cells(0).Value = objDataReader.Item(0).ToString
        Next
        objDataReader.Close()
        If Me.objConnection.State = ConnectionState.Open Then Me.objConnection.Close()
' The label is reached on success too; Err.Number is then 0, so the If branch is skipped.
error_:      'se rileva un errore segnala l'errore rilevato. 
        If Err.Number Then
            If Me.objConnection.State = ConnectionState.Open Then Me.objConnection.Close()
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each log line holds day/month/year, hour:minute, the error number, Erl, the form
            ' name and the error text.
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath() & "\Error.log", _
            DateTime.Now.Day.ToString & "/" & _
            DateTime.Now.Month.ToString & "/" & _
            DateTime.Now.Year.ToString & " Ora:" & _
            DateTime.Now.Hour & ":" & _
            DateTime.Now.Minute & " - Error Number: " & _
            Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & vbNewLine)
        Else
            'se non rileva nessun errore va avanti tranquillamente
        End If
    End Sub
    ''' <summary>
    ''' Selecting a grid row loads its name into TextBox1 as the name to change or delete.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' The last grid row is treated as not holding a unit, so clicking it only disables Button1
        ' and leaves TextBox1 as it was.
        If DataGridView1.CurrentRow.Index <> DataGridView1.RowCount - 1 Then
            ' Once an existing unit is selected, Button3 is disabled, so adding is not offered for
            ' it; typing in TextBox2 afterwards re-enables it.
            Button3.Enabled = False
            TextBox1.Text = DataGridView1.CurrentRow.Cells(0).Value.ToString
            If TextBox2.Text <> "" Then Button2.Enabled = True
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        ' Modifica needs both a selected name and a new name, while Salva Nuova needs only the new
        ' name. Selecting a row after typing also enables Modifica.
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
    ''' Asks for confirmation, then deletes every row whose Nome equals TextBox1; answering No
    ''' changes nothing.
    ''' </summary>
    Private Sub elimina()
        On Error GoTo error_ 'abilita gestione errori da questo punto della procedura
        If MsgBox("Eliminare l'unità di misura " & TextBox1.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            If Me.objConnection.State = ConnectionState.Closed Then Me.objConnection.Open()
            Dim cmdString As String = "DELETE FROM Misura WHERE Nome = @Nome"
            Dim objCommand As New MySqlCommand(cmdString, objConnection)
            objCommand.Parameters.AddWithValue("@Nome", TextBox1.Text)
            Dim objDataReader As MySqlDataAdapter
            objDataReader = objCommand.ExecuteScalar()
            If Me.objConnection.State = ConnectionState.Open Then Me.objConnection.Close()

        End If
error_:      'se rileva un errore segnala l'errore rilevato. 
        If Err.Number Then
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath() & "\Error.log", _
            DateTime.Now.Day.ToString & "/" & _
            DateTime.Now.Month.ToString & "/" & _
            DateTime.Now.Year.ToString & " Ora:" & _
            DateTime.Now.Hour & ":" & _
            DateTime.Now.Minute & " - Error Number: " & _
            Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & vbNewLine)
        Else
            'se non rileva nessun errore va avanti tranquillamente
        End If
    End Sub

    ''' <summary>
    ''' cancella runs even if the delete was declined, and riempi then reloads the grid from the
    ''' table.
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
    ''' Renames the unit in TextBox1 to the text in TextBox2.
    ''' </summary>
    Private Sub modifica()
        On Error GoTo error_ 'abilita gestione errori da questo punto della procedura

        If Me.objConnection.State = ConnectionState.Closed Then Me.objConnection.Open()

        Dim objCommand As MySqlCommand
        Dim objDataReader As MySqlDataAdapter
        ' The rename happens only when no other row already has the new name.
        objCommand = New MySqlCommand("SELECT count(*) FROM Misura WHERE Nome=@Nome", objConnection)
        objCommand.Parameters.AddWithValue("@Nome", Me.TextBox2.Text)
        ' StrComp with CompareMethod.Text ignores case, so renaming "kg" to "KG" passes the check
        ' even if the count finds the existing row.
        If CInt(objCommand.ExecuteScalar()) > 0 And StrComp(Me.TextBox1.Text, Me.TextBox2.Text, CompareMethod.Text) <> 0 Then
            MsgBox("L'unità di misura è già presente.", MsgBoxStyle.Exclamation)
            ' Exit Sub skips the close below, so the connection is closed here before leaving.
            If Me.objConnection.State = ConnectionState.Open Then Me.objConnection.Close()
            Exit Sub
        End If
        ' Every row whose Nome equals the old name gets the new one.
        Dim cmdString = "UPDATE Misura SET Nome=@NuovoNome WHERE Nome=@Nome"
        objCommand = New MySqlCommand(cmdString, objConnection)
        objCommand.Parameters.AddWithValue("@NuovoNome", Me.TextBox2.Text)
        objCommand.Parameters.AddWithValue("@Nome", Me.TextBox1.Text)
        objDataReader = objCommand.ExecuteScalar()
        If Me.objConnection.State = ConnectionState.Open Then Me.objConnection.Close()
        MsgBox("L'unità di misura è stata modificata.", MsgBoxStyle.Information)
        ' Button2 is disabled at once; cancella clears TextBox2 after this, and
        ' TextBox2_TextChanged then also disables Button2 and Button3.
        Me.Button2.Enabled = False
error_:      'se rileva un errore segnala l'errore rilevato. 
        If Err.Number Then
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath() & "\Error.log", _
            DateTime.Now.Day.ToString & "/" & _
            DateTime.Now.Month.ToString & "/" & _
            DateTime.Now.Year.ToString & " Ora:" & _
            DateTime.Now.Hour & ":" & _
            DateTime.Now.Minute & " - Error Number: " & _
            Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & vbNewLine)
        Else
            'se non rileva nessun errore va avanti tranquillamente
        End If
    End Sub

    ''' <summary>
    ''' Clearing TextBox2 fires TextBox2_TextChanged, which disables Button2 and Button3, so all
    ''' three buttons end disabled until a row is picked or text is typed.
    ''' </summary>
    Private Sub cancella()
        Me.Button1.Enabled = False
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        salva()
        cancella()
        riempi()
    End Sub

    ''' <summary>
    ''' Inserts the name in TextBox2 as a new unit, but only when no row already has exactly that
    ''' Nome; TextBox1 is not used.
    ''' </summary>
    Private Sub salva()
        On Error GoTo error_ 'abilita gestione errori da questo punto della procedura

        If Me.objConnection.State = ConnectionState.Closed Then Me.objConnection.Open()
        Dim objCommand As MySqlCommand
        Dim objDataReader As MySqlDataReader
        Dim quante As Integer
        Dim cmdString As String
        cmdString = "SELECT count(*) FROM Misura WHERE Nome=@Nome"
        objCommand = New MySqlCommand(cmdString, objConnection)
        objCommand.Parameters.AddWithValue("@Nome", Me.TextBox2.Text)
        objDataReader = objCommand.ExecuteReader()
        ' count(*) always returns one row, so a single Read is enough to get the number.
        objDataReader.Read()
        quante = objDataReader.Item(0)
        objDataReader.Close()
        ' A count of 0 is the only case that inserts; any match shows the warning and writes
        ' nothing.
        If quante = 0 Then
            cmdString = "INSERT INTO Misura (Nome) VALUES (@Nome)"
            Dim cmdLOC As New MySqlCommand(cmdString, objConnection)
            cmdLOC.Parameters.AddWithValue("@Nome", Me.TextBox2.Text)
            Dim objDataReaderLOC As MySqlDataAdapter
            objDataReaderLOC = cmdLOC.ExecuteScalar()
            MsgBox("Unità di misura salvata.", MsgBoxStyle.Information)
        Else
            MsgBox("L'unità di misura è già presente.", MsgBoxStyle.Exclamation)
        End If

        ' On success this close runs before control falls through to error_, where Err.Number is
        ' 0.
        If Me.objConnection.State = ConnectionState.Open Then Me.objConnection.Close()
error_:      'se rileva un errore segnala l'errore rilevato. 
        If Err.Number Then
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath() & "\Error.log", _
            DateTime.Now.Day.ToString & "/" & _
            DateTime.Now.Month.ToString & "/" & _
            DateTime.Now.Year.ToString & " Ora:" & _
            DateTime.Now.Hour & ":" & _
            DateTime.Now.Minute & " - Error Number: " & _
            Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & vbNewLine)
        Else
            'se non rileva nessun errore va avanti tranquillamente
        End If
    End Sub
End Class
