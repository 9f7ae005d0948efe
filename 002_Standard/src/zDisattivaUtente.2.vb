' Lists the active users from the MySQL Utente table whose role is not 'Amministratore', and lets
' the operator deactivate one of them. On load, riempilista fills ListBox1 and stores each row's
' first column in memo at the same index as its list entry. Selecting an entry enables Button1.
' Clicking it looks up the row through memo, sets Attivo to 'NO', logs the action in Operazioni,
' and then refills the list. Both routines open the shared connection only when it is closed and
' close it afterwards, and runtime errors end in a message box plus a line appended to Error.log.
Imports System.Data.OleDb

Public Class zDisattivaUtente

    Dim objConnectionLOC As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' The connection string is built from Principale's text boxes once, when this form is created,
    ''' so later edits to those boxes do not affect it.
    ''' </summary>
    Dim objConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Private objDataSet As DataSet
    Private objDataView As DataView
    Private objCurrencyManager As CurrencyManager

    ''' <summary>
    ''' Slot i holds the first-column value of the row shown at ListBox1 position i, which lets the
    ''' click handler turn a selection into an ID; there are 50001 slots.
    ''' </summary>
    Private memo(0 To 50000) As Integer


    Private Sub DisattivaUtente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        riempilista()

    End Sub

    Private Sub riempilista()

        ' Any runtime error jumps to the errore block, which releases the readers and connection
        ' before reporting.
        On Error GoTo errore

        Dim objRs As MySql.Data.MySqlClient.MySqlDataReader
        Dim objDr As MySql.Data.MySqlClient.MySqlDataReader
        Dim objCommandRi As MySql.Data.MySqlClient.MySqlCommand
        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim txtSql As String
        Dim ValoreRitorno As Object
        Dim c As Integer
        Dim i As Integer
        Dim strappo(0 To 4) As String

        objCommand = New MySql.Data.MySqlClient.MySqlCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand.Connection = objConnection
        ListBox1.Items.Clear()

        ' The count bounds the read loop below, so no more rows are listed than were counted here.
        txtSql = "SELECT Count(*) FROM Utente WHERE Ruolo <> 'Amministratore' AND Attivo='SI'"
        objCommandRi = New MySql.Data.MySqlClient.MySqlCommand(txtSql, objConnection)
        objDr = objCommandRi.ExecuteReader
        objDr.Read()
        ValoreRitorno = objDr(0)
        objDr.Close()
        c = ValoreRitorno

        txtSql = "SELECT * FROM Utente WHERE Ruolo <> 'Amministratore' AND Attivo='SI'"
        objCommand = New MySql.Data.MySqlClient.MySqlCommand(txtSql, objConnection)
        objRs = objCommand.ExecuteReader()

        ' The loop stops at the count or at the end of the reader, whichever comes first; if the
        ' count is 3 but only 2 rows come back, two entries are added and memo(2) is left
        ' unchanged.
        For i = 0 To c - 1
            If Not objRs.Read() Then Exit For
            ListBox1.Items.Add(objRs.Item(1) & " " & objRs.Item(2) & "    Ruolo : " & objRs.Item(4) & " ")
            ' Item(0) is stored as the key that Button1_Click later compares against ID.
            memo(i) = objRs.Item(0)
        Next
        objRs.Close()
        'fine riempimento lista utenti 


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If ListBox1.Items.Count = 0 Then
        End If
        ' The button is disabled after every refill, so each deactivation needs a fresh selection
        ' through ListBox1_SelectedIndexChanged.
        Button1.Enabled = False


        If Err.Number <> 0 Then
            strappo(0) = "Unexpected error"
            strappo(1) = Err.Number.ToString
            strappo(2) = " in Form "
            strappo(3) = Me.Name.ToString
            strappo(4) = vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(strappo(0) & strappo(1) & strappo(2) & strappo(3) & strappo(4))

            Dim NomeFile As String
            NomeFile = Application.StartupPath & "\Error" & ".log"
            strappo(0) = Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute() & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            System.IO.File.AppendAllText(NomeFile, strappo(0))

            Exit Sub
        End If

' Execution reaches this label either through a jump on error or by falling through after success;
' each close is guarded by a state check, so the success path passes through harmlessly.
errore:
        If objDr IsNot Nothing AndAlso Not objDr.IsClosed Then objDr.Close()
        If objRs IsNot Nothing AndAlso Not objRs.IsClosed Then objRs.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' Only on error: shows the number and form name, then appends the date as day/month/year,
        ' hour:minute, error number, Erl and description to Error.log in the startup folder.
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            strappo(0) = "Unexpected error"
            strappo(1) = Err.Number.ToString
            strappo(2) = " in Form "
            strappo(3) = Me.Name.ToString
            strappo(4) = vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(strappo(0) & strappo(1) & strappo(2) & strappo(3) & strappo(4))

            Dim NomeFile As String
            NomeFile = Application.StartupPath & "\Error" & ".log"
            strappo(0) = Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute() & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            System.IO.File.AppendAllText(NomeFile, strappo(0))


        End If

    End Sub

    ''' <summary>
    ''' Deactivates the selected user, records the action in Operazioni, and refreshes the list.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        On Error GoTo errore

        Dim objRs As MySql.Data.MySqlClient.MySqlDataReader
        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim objRsRi As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim objCommandRi As MySql.Data.MySqlClient.MySqlCommand
        Dim txtSql As String
        Dim strappo(0 To 4) As String
        Dim utente As String
        Dim utenteLogin As String

        objCommand = New MySql.Data.MySqlClient.MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection


        ' The list index is mapped to an ID through memo; Button1 is enabled only once
        ' SelectedIndex is not -1.
        txtSql = "SELECT * FROM Utente WHERE ID = " & memo(ListBox1.SelectedIndex) & ""
        objCommand = New MySql.Data.MySqlClient.MySqlCommand(txtSql, objConnection)
        objRs = objCommand.ExecuteReader()
        objRs.Read()
        ' The second column is read as the username that appears in the Operazioni text.
        utenteLogin = objRs.Item(1)
        objRs.Close()
        ' This filters on the same ID as the lookup above, so the logged name matches the row
        ' being updated.
        txtSql = "UPDATE Utente SET Attivo='NO' WHERE ID = " & memo(ListBox1.SelectedIndex) & ""
        objCommandRi = New MySql.Data.MySqlClient.MySqlCommand(txtSql, objConnection)
        objRsRi = objCommandRi.ExecuteScalar
        ' The operator recorded in the log is whatever Principale.TextBox6 currently shows.
        utente = Principale.TextBox6.Text
        txtSql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"
        objCommandRi = New MySql.Data.MySqlClient.MySqlCommand(txtSql, objConnection)
        ' Both Data and Ora start with Principale.DataMySql of today's date; Ora appends unpadded
        ' hour, minute and second, so 09:05:03 becomes "9:5:3".
        objCommandRi.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
        objCommandRi.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        objCommandRi.Parameters.AddWithValue("@Testo", "L'Utente con username: " & utenteLogin & " è stato disattivato")
        objCommandRi.Parameters.AddWithValue("@Utente", utente)
        objRsRi = objCommandRi.ExecuteScalar


        ' The connection is closed before riempilista runs, because riempilista opens it again
        ' itself.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' The refill filters on Attivo='SI', so the user just deactivated disappears and memo is
        ' rebuilt to match the new order.
        riempilista()

        If Err.Number <> 0 Then
            strappo(0) = "Unexpected error"
            strappo(1) = Err.Number.ToString
            strappo(2) = " in Form "
            strappo(3) = Me.Name.ToString
            strappo(4) = vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(strappo(0) & strappo(1) & strappo(2) & strappo(3) & strappo(4))

            Dim NomeFile As String
            NomeFile = Application.StartupPath & "\Error" & ".log"
            strappo(0) = Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute() & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            System.IO.File.AppendAllText(NomeFile, strappo(0))
            Exit Sub
        End If

' This cleanup mirrors riempilista's, without a second reader to close.
errore:
        If objRs IsNot Nothing AndAlso Not objRs.IsClosed Then objRs.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            strappo(0) = "Unexpected error"
            strappo(1) = Err.Number.ToString
            strappo(2) = " in Form "
            strappo(3) = Me.Name.ToString
            strappo(4) = vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(strappo(0) & strappo(1) & strappo(2) & strappo(3) & strappo(4))

            Dim NomeFile As String
            NomeFile = Application.StartupPath & "\Error" & ".log"
            strappo(0) = Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute() & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            System.IO.File.AppendAllText(NomeFile, strappo(0))

            Exit Sub
        End If

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' The button is only ever enabled here; disabling is left to riempilista.
        If ListBox1.SelectedIndex <> -1 Then Button1.Enabled = True
    End Sub

End Class
