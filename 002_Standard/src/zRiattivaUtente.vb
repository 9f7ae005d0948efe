' Lists the inactive users from the MySQL Utente table whose Ruolo is not 'Amministratore', and
' lets the operator reactivate the selected one. On load, riempilista counts the matching rows,
' sizes memo to that count, and then reads the rows into ListBox1, storing each row's ID in memo
' at the same index. Selecting a row enables Button1. Its click handler reads the username for the
' stored ID, sets Attivo to 'SI', records the action in Operazioni under the name in
' Principale.TextBox6, and refills the list. Both database routines share objConnection, opening
' it when closed and closing it on success or in their error handler.
Imports System.Data.OleDb
Imports MySql
Imports MySql.Data.MySqlClient

Public Class zRiattivaUtente

    ''' <summary>
    ''' Holds the Utente ID of each listed row at the same index as its ListBox row, so the list and
    ''' this array must be filled together; it is resized on each fill to the row count.
    ''' </summary>
    Dim memo(500) As Integer

    ''*** locali
    Dim objConnectionLOC As OleDbConnection = _
    New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''*** server
    Dim objConnection As MySqlConnection = _
New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & _
";Database=" & Principale.TextBoxiDatabase.Text & _
";User=" & Principale.TextBoxiUser.Text & _
";Password=" & Principale.TextBoxiPassword.Text & _
 ";Connect Timeout=30;")


    Dim objDataSet As System.Data.DataSet
    Dim objDataView As System.Data.DataView
    Dim objCurrencyManager As CurrencyManager

    Private Sub zRiattivaUtente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        riempilista()

    End Sub

    ''' <summary>
    ''' Runs two queries with the same WHERE clause: the first only sizes memo and bounds the loop,
    ''' and the second supplies the rows.
    ''' </summary>
    Private Sub riempilista()
        On Error GoTo ErrorHandlerEAT

        '*** DBServer
        Dim comm1 As New MySqlCommand()


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        '***

        comm1.Connection = objConnection
        ListBox1.Items.Clear()

        '***
        Dim cmd As MySqlCommand
        Dim reader As MySqlDataReader

        Dim Primalinea As Integer
        Dim nRec As Integer

        Dim sql As String

        'DbServer
        sql = "SELECT Count(*) FROM Utente WHERE Ruolo <> 'Amministratore' AND Attivo='NO'"
        cmd = New MySqlCommand(sql, Me.objConnection)

        reader = cmd.ExecuteReader()
        reader.Read()
        nRec = reader.Item(0)
        ' With 3 matching rows, memo gets indices 0 to 3, and only 0 to 2 are filled below.
        ReDim memo(nRec)
        reader.Close()

        sql = "SELECT * FROM Utente WHERE Ruolo <> 'Amministratore' AND Attivo='NO'"
        cmd = New MySqlCommand(sql, Me.objConnection)

        reader = cmd.ExecuteReader()


        ' Reads exactly the counted number of rows, so list index i and memo(i) refer to the same
        ' row. When the count is 0, the loop body never runs.
        For Primalinea = 0 To nRec - 1
            reader.Read()
            ' Columns are read by position (1, 2 and 4), so the list text depends on the Utente
            ' column order.
            ListBox1.Items.Add(reader(1) & " " & reader(2) & "    Ruolo : " & reader(4) & " ")
            ' Column 0 is kept as the ID that Button1_Click puts in its WHERE clauses.
            memo(Primalinea) = reader(0)

        Next Primalinea
        reader.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If ListBox1.Items.Count = 0 Then
        End If

        ' Runs after every refill, so the button stays off until a new row is selected.
        Button1.Enabled = False

        Exit Sub
ErrorHandlerEAT:    '*** DBDEF
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        ' Closes the reader before the connection when the failure happened mid-read.
        If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub    '*** /DBDEF

    End Sub


    ''' <summary>
    ''' Uses the selected list index to fetch the ID from memo, so memo must still match the list
    ''' shown.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo ErrorHandlerEAT

        '*** DBServer
        Dim comm1 As New MySqlCommand()
        Dim reader1 As MySqlDataReader
        Dim comm3 As MySqlCommand
        Dim adapter3 As MySqlDataAdapter

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        '***

        comm1.Connection = objConnection

        ''*** NUOVE query per MySql Server
        Dim sqlQuery As String = "SELECT * FROM Utente WHERE ID = " & memo(ListBox1.SelectedIndex) & ""

        Dim comm As MySqlCommand = New MySqlCommand(sqlQuery, objConnection)
        reader1 = comm.ExecuteReader()
        reader1.Read()


        ' The username from column 1 is used only in the Operazioni log text.
        Dim user As String = reader1(1)

        reader1.Close()

        ''*** Aggiorna Campo Attivo
        sqlQuery = "UPDATE Utente SET Attivo='SI' WHERE ID = " & memo(ListBox1.SelectedIndex) & ""
        comm3 = New MySqlCommand(sqlQuery, objConnection)
        adapter3 = comm3.ExecuteScalar()


        Dim operazione_eseguita As String = Principale.TextBox6.Text

        ''*** Aggiorna File OPERAZIONI
        sqlQuery = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"

        comm3 = New MySqlCommand(sqlQuery, objConnection)
        comm3.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
        ' Time parts are not zero-padded, so 9:05:03 is sent as "9:5:3" after the formatted date.
        comm3.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        comm3.Parameters.AddWithValue("@Testo", "L'Utente con username: " & user & " è stato riattivato")
        comm3.Parameters.AddWithValue("@Utente", operazione_eseguita)
        adapter3 = comm3.ExecuteScalar()
        ' Closed before riempilista, which opens the connection again for the refill.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        riempilista()

        Exit Sub

ErrorHandlerEAT: '*** DBDEF
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        If reader1 IsNot Nothing AndAlso Not reader1.IsClosed Then reader1.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub    '*** /DBDEF

    End Sub

    ''' <summary>
    ''' SelectedIndex is -1 when nothing is selected. The button is only ever enabled here and
    ''' disabled in riempilista.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex <> -1 Then
            Button1.Enabled = True
        End If
    End Sub
End Class
