' Lists the active users whose role is not 'Amministratore' and lets the operator deactivate the
' selected one. riempilista fills ListBox1 and memo side by side, so list index j maps to memo(j),
' the row's first column, later used as the ID. Button1_Click looks up that ID, sets Attivo to
' 'NO', logs the action in Operazioni with the name from Principale.TextBox6, then refills the
' list. Both routines open the shared connection if closed and close it when done; on error they
' show a message and append a line to Error.log.
Imports System.Data.OleDb
Public Class DisattivaUtente
    ''' <summary>
    ''' Indexes 0 to 50000; memo(j) holds the first column of the row shown as list item j.
    ''' </summary>
    Dim memo(50000) As Integer
    ''' <summary>
    ''' The path is read from Principale.TextBox5 once, when this form instance is created, so later
    ''' edits to that box do not reach this connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection _
        ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
        Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim objDataSet As DataSet
    Dim objDataView As DataView
    Dim objCurrencyManager As CurrencyManager

    Private Sub DisattivaUtente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        riempilista()
    End Sub

    Private Sub riempilista()
        On Error GoTo bye
        Dim objCommand As OleDbCommand
        Dim objCommand1 As OleDbCommand
        Dim objCount As Integer
        Dim objReader As OleDbDataReader
        Dim objReader1 As OleDbDataReader
        Dim sqlstring As String
        Dim objCommandup As OleDbCommand
        Dim number, i, j As Integer
        Dim erroretext As String()

        objCommandup = New OleDbCommand
        ' Opens only when closed, so riempilista can reopen the connection after Button1_Click has
        ' closed it.
        If objConnection.State = objConnection.State.Closed Then objConnection.Open()
        objCommandup.Connection = objConnection
        ListBox1.Items.Clear()
        'eseguo conteggio utenti
        sqlstring = "SELECT Count(*) FROM Utente WHERE Ruolo <> 'Amministratore' AND Attivo='SI'"
        objCommand = New OleDbCommand(sqlstring, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        ' This count caps the read loop below.
        objCount = objReader(0)
        objReader.Close()

        sqlstring = "SELECT * FROM Utente WHERE Ruolo <> 'Amministratore' AND Attivo='SI'"
        objCommand1 = New OleDbCommand(sqlstring, objConnection)
        objReader1 = objCommand1.ExecuteReader()
        ' Reads at most the number of rows counted above with the same filter, filling list item j
        ' and memo(j) together.
        For j = 0 To objCount - 1
            If Not objReader1.Read() Then Exit For
            ' Columns are taken by position: 1 and 2 form the shown name and 4 the role.
            ListBox1.Items.Add(objReader1(1) & " " & objReader1(2) & "    Ruolo : " & objReader1(4) & " ")
            memo(j) = objReader1(0)
        Next
        objReader1.Close()
        If objConnection.State = objConnection.State.Open Then objConnection.Close()
        If ListBox1.Items.Count = 0 Then

        End If

        ' The list was just cleared, so there is no selection; the button stays off until
        ' ListBox1_SelectedIndexChanged enables it.
        Button1.Enabled = False

' Reached on both the normal and the error path; Err.Number is 0 on the normal path, so the block
' is skipped.
bye:
        If Err.Number <> 0 Then
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objReader1 IsNot Nothing AndAlso Not objReader1.IsClosed Then objReader1.Close()
            If objConnection.State = objConnection.State.Open Then objConnection.Close()
            erroretext = {"Unexpected error", Err.Number.ToString, " in Form ", Name.ToString, vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(String.Concat(erroretext))
            erroretext = {DateTime.Now.Day.ToString, "/", DateTime.Now.Month.ToString, "/", DateTime.Now.Year.ToString, " Ora:", CStr(DateTime.Now.Hour), ":", CStr(DateTime.Now.Minute), " - Error Number: ", CStr(Err.Number), " Line:", CStr(Err.Erl), " in Form ", Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            IO.File.AppendAllText(Application.StartupPath + "\Error.log", String.Concat(erroretext))
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo bye
        Dim objCommand As OleDbCommand
        Dim objCommand1 As OleDbCommand
        Dim objCommand2 As OleDbCommand
        Dim objDataAdapter As OleDbDataAdapter
        Dim objDataAdapter1 As OleDbDataAdapter
        Dim objReader As OleDbDataReader
        Dim objCommandup As OleDbCommand
        Dim sqlstring As String
        Dim utente, testo As String
        Dim erroretext As String()
        objCommandup = New OleDbCommand
        If objConnection.State = objConnection.State.Closed Then objConnection.Open()
        objCommandup.Connection = objConnection
        ' SelectedIndex picks the memo entry; the button is enabled only after a selection other
        ' than -1.
        sqlstring = "SELECT * FROM Utente WHERE ID = " & memo(ListBox1.SelectedIndex) & ""
        objCommand1 = New OleDbCommand(sqlstring, objConnection)
        objReader = objCommand1.ExecuteReader()
        objReader.Read()
        sqlstring = "UPDATE Utente SET Attivo='NO' WHERE ID = " & memo(ListBox1.SelectedIndex) & ""
        objCommand = New OleDbCommand(sqlstring, objConnection)
        objDataAdapter = objCommand.ExecuteScalar()
        utente = Principale.TextBox6.Text
        ' The reader is still on the row read before the update, so column 1 gives the username
        ' for the log text.
        testo = objReader(1)
        sqlstring = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        objCommand2 = New OleDbCommand(sqlstring, objConnection)
        ' The OleDb provider binds parameters by position, not by name, so the order of these
        ' calls must match the four placeholders; Ora is not zero-padded, so 9 hours 5 minutes
        ' becomes "9:5".
        objCommand2.Parameters.AddWithValue("@Data", CStr(Now.Date))
        objCommand2.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
        objCommand2.Parameters.AddWithValue("@Testo", "L'Utente con username: " & testo & " è stato disattivato")
        objCommand2.Parameters.AddWithValue("@Utente", utente)
        objDataAdapter1 = objCommand2.ExecuteScalar()
        objReader.Close()
        If objConnection.State = objConnection.State.Open Then objConnection.Close()
        ' Rebuilds the list from the database; the deactivated user now has Attivo='NO' and drops
        ' out of it.
        riempilista()

bye:
        If Err.Number <> 0 Then
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objConnection.State = objConnection.State.Open Then objConnection.Close()
            erroretext = {"Unexpected error", Err.Number.ToString, " in Form ", Name.ToString, vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(String.Concat(erroretext))
            erroretext = {DateTime.Now.Day.ToString, "/", DateTime.Now.Month.ToString, "/", DateTime.Now.Year.ToString, " Ora:", CStr(DateTime.Now.Hour), ":", CStr(DateTime.Now.Minute), " - Error Number: ", CStr(Err.Number), " Line:", CStr(Err.Erl), " in Form ", Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            IO.File.AppendAllText(Application.StartupPath + "\Error.log", String.Concat(erroretext))
        End If
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, for example right after Items.Clear.
        If ListBox1.SelectedIndex <> -1 Then
            Button1.Enabled = True
        End If
    End Sub
End Class
