' Lists the users who are not administrators and whose Attivo flag is 'SI', and lets the operator
' deactivate one. riempilista fills ListBox1 and stores each row's ID in memo at the same index as
' its list item. Button1_Click looks up memo by the selected index, sets Attivo to 'NO', logs the
' action in Operazioni, then refills the list. Both routines open the shared MySQL connection if
' it is closed and close it when they finish. On error they show a message and append a line to
' Error.log in the startup folder.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Partial Public Class zDisattivaUtente
    ''' <summary>
    ''' Maps list position to user ID, with indexes 0 to 50000. A larger result set fails on
    ''' assignment and lands in the error handler.
    ''' </summary>
    Dim memo(50000) As Integer
    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' The connection string is read from Principale's text boxes once, when the form is created,
    ''' so later edits there have no effect on this form.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" + Principale.TextBoxiIndirizzo.Text + ";Database=" + Principale.TextBoxiDatabase.Text + ";User=" + Principale.TextBoxiUser.Text + ";Password=" + Principale.TextBoxiPassword.Text + ";Connect Timeout=30;")

    Dim objDataSet As DataSet
    Dim objDataView As DataView
    Dim objCurrencyManager As CurrencyManager

    Private Sub zDisattivaUtente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        riempilista()
    End Sub

    Private Sub riempilista()
        On Error GoTo EventErr
        '******************* DB MySql *****************
        Dim comando As New MySqlCommand
        ' State 0 is ConnectionState.Closed and 1 is Open, so the connection is opened only when
        ' needed.
        If objConnection.State = 0 Then
            objConnection.Open()
        End If
        comando.Connection = objConnection
        ListBox1.Items.Clear()
        Dim SqlString As String
        SqlString = "SELECT Count(*) FROM Utente WHERE Ruolo <> 'Amministratore' AND Attivo='SI'"
        Dim command As New MySqlCommand(SqlString, objConnection)
        Dim reader As MySqlDataReader = command.ExecuteReader
        reader.Read()
        Dim totrec As Integer = reader.Item(0)
        reader.Close()
        SqlString = "SELECT * FROM Utente WHERE Ruolo <> 'Amministratore' AND Attivo='SI'"
        Dim command1 As New MySqlCommand(SqlString, objConnection)
        Dim reader1 As MySqlDataReader = command1.ExecuteReader
        Dim j As Integer
        ' This reads at most totrec rows, as the count query and this query share the same WHERE
        ' clause, and stops early if a user is deactivated in between.
        For j = 0 To totrec - 1
            If Not reader1.Read() Then Exit For
            ' Columns are taken by position: 1 and 2 form the displayed name, and 4 is the role.
            ListBox1.Items.Add(reader1.Item(1) & " " & reader1.Item(2) & "    Ruolo : " & reader1.Item(4) & " ")
            ' The list was cleared first, so j equals this row's list index, and memo(j) keeps the
            ' ID in column 0 for Button1_Click.
            memo(j) = reader1.Item(0)
        Next
        reader1.Close()

        If objConnection.State = 1 Then
            objConnection.Close()
        End If

        If ListBox1.Items.Count = 0 Then

        End If
        ' After every refill the button stays disabled until the user selects an item again.
        Button1.Enabled = False
' Normal execution also falls through to this label. Err.Number is then 0, so the handler body is
' skipped.
EventErr:
        If Err.Number <> 0 Then
            If objConnection.State = 1 Then objConnection.Close()
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + _
           "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PathErrore As String = Application.StartupPath + "\Error.log"
            ' The timestamp is day/month/year hour:minute with no zero padding, so 9:05 is written
            ' as 9:5.
            System.IO.File.AppendAllText(PathErrore, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo EventErr
        '******************* DB MySql *****************
        Dim comando As New MySqlCommand
        If objConnection.State = 0 Then
            objConnection.Open()
        End If
        comando.Connection = objConnection

        Dim SqlString As String
        ' Button1 is enabled only after a selection, so SelectedIndex is at least 0 here and memo
        ' gives that row's ID.
        SqlString = "SELECT * FROM Utente WHERE ID = " & memo(ListBox1.SelectedIndex) & ""
        Dim command1 As New MySqlCommand(SqlString, objConnection)
        Dim reader1 As MySqlDataReader = command1.ExecuteReader
        reader1.Read()
        ' Column 1 is the same value shown first in the list entry, and it is reused as the
        ' username in the log text.
        Dim UsernameDis As String = reader1.Item(1)
        reader1.Close()

        SqlString = "UPDATE Utente SET Attivo='NO' WHERE ID = " & memo(ListBox1.SelectedIndex) & ""
        Dim command4 As New MySqlCommand(SqlString, objConnection)
        Dim Reader4 As MySqlDataAdapter = command4.ExecuteScalar
        Dim UserCorrente As String = Principale.TextBox6.Text
        ' Data and Ora both come from DataMySql(Now.Date, "D"). Ora adds the current unpadded
        ' h:m:s, such as 14:3:7. Testo and Utente are bound as parameters.
        SqlString = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        Dim command2 As New MySqlCommand(SqlString, objConnection)
        command2.Parameters.AddWithValue("@Testo", "L'Utente con username: " & UsernameDis & " è stato disattivato")
        command2.Parameters.AddWithValue("@Utente", UserCorrente)
        Dim Reader2 As MySqlDataAdapter = command2.ExecuteScalar

        If objConnection.State = 1 Then
            objConnection.Close()
        End If

        ' Reloads the list, which now omits the deactivated user because of the Attivo='SI'
        ' filter, and disables Button1 again.
        riempilista()
EventErr:
        If Err.Number <> 0 Then
            If objConnection.State = 1 Then objConnection.Close()
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + _
           "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PathErrore As String = Application.StartupPath + "\Error.log"
            System.IO.File.AppendAllText(PathErrore, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' An index of -1 means nothing is selected. The button is never disabled here; only
        ' riempilista disables it.
        If ListBox1.SelectedIndex <> -1 Then
            Button1.Enabled = True
        End If
    End Sub
End Class
