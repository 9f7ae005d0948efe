' Lists MySQL users whose role is not 'Amministratore' and whose Attivo is 'NO', and lets the
' operator reactivate one. Load calls riempilista, which counts the matching rows, resizes memo
' and fills ListBox1 so each row's user ID sits at the same index in memo. Selecting a row enables
' Button1. Clicking it sets Attivo to 'SI' and logs the action in Operazioni inside one
' transaction, then reloads the list. Both database routines open the shared connection if closed
' and close it before leaving, including from their error handlers.
Imports System.IO
Imports System.Web
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Drawing.Color
Imports System.Drawing.SolidBrush
Imports System.Drawing.Font
Imports System.Drawing.Bitmap
Imports MySql.Data.MySqlClient
Public Class zRiattivaUtente

    ''' <summary>
    ''' Holds the ID (column 0) of each listed user at the same position as its ListBox row, so
    ''' memo(i) belongs to ListBox1.Items(i); riempilista resizes it to the counted users.
    ''' </summary>
    Private memo(500) As Integer ' verrà riempita con i codici utente

    Dim objConnectionLOC As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Field initializers run when the form is constructed, so this connection string keeps the
    ''' Principale text box values of that moment; later edits to those boxes do not reach this form
    ''' instance.
    ''' </summary>
    Dim objConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Dim objDataSet As DataSet
    Dim objDataView As DataView
    Dim objCurrencyManager As CurrencyManager


    Private Sub RiattivaUtente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        riempilista()

    End Sub

    ''' <summary>
    ''' Rebuilds ListBox1 and memo from scratch with two queries on one connection: a count to size
    ''' memo, then the rows themselves.
    ''' </summary>
    Private Sub riempilista()
        On Error GoTo gestioneerrori

        Dim apri As OleDb.OleDbCommand
        Dim lettura As OleDb.OleDbDataReader
        Dim inserisci As OleDb.OleDbDataAdapter

        Dim apriMySql As MySql.Data.MySqlClient.MySqlCommand
        Dim letturaMySql As MySql.Data.MySqlClient.MySqlDataReader
        Dim selezione As MySql.Data.MySqlClient.MySqlCommand
        Dim inserisciMySql As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim valore As String
        Dim codiceinsert As Integer
        Dim i, quanti As Integer

        selezione = New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        selezione.Connection = objConnection
        ListBox1.Items.Clear()

        valore = "SELECT Count(*) FROM Utente WHERE Ruolo <> 'Amministratore' AND Attivo='NO'"

        apriMySql = New MySql.Data.MySqlClient.MySqlCommand(valore, objConnection)
        letturaMySql = apriMySql.ExecuteReader
        letturaMySql.Read()
        quanti = letturaMySql(0)
        ' ReDim with the count as upper bound gives quanti+1 slots, e.g. 3 users give memo(0..3)
        ' with index 3 left at 0; any earlier contents are discarded.
        ReDim memo(quanti)

        letturaMySql.Close()

        valore = "SELECT * FROM Utente WHERE Ruolo <> 'Amministratore' AND Attivo='NO'"

        apriMySql = New MySql.Data.MySqlClient.MySqlCommand(valore, objConnection)
        letturaMySql = apriMySql.ExecuteReader
        ' The loop is capped by the earlier count, and the Read check leaves early if fewer rows
        ' come back than were counted, so memo is never indexed past what was sized.
        For i = 0 To quanti - 1
            If Not letturaMySql.Read() Then Exit For
            ' Columns are taken by ordinal position: 1 and 2 form the shown name and 4 the role,
            ' so reordering Utente's columns changes this text.
            ListBox1.Items.Add(letturaMySql(1) & " " & letturaMySql(2) & "    Ruolo : " & letturaMySql(4) & " ")
            ' Keeps memo parallel to the list: the ID in column 0 goes to the same index as the
            ' row just added.
            memo(i) = letturaMySql(0)
        Next i
        letturaMySql.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If ListBox1.Items.Count = 0 Then
        End If
        ' After every reload the button stays off until a new row is selected, because Items.Clear
        ' removed any previous selection.
        Button1.Enabled = False

        Exit Sub

gestioneerrori:


        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & CStr(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim AppPath As String = Application.StartupPath
            Dim filename As String = AppPath + "\Error.log"
            File.AppendAllText(filename, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

            ' The reader is closed before the connection so a failure midway does not leave either
            ' open.
            If letturaMySql IsNot Nothing AndAlso Not letturaMySql.IsClosed Then letturaMySql.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Reactivates the user at the selected row, records who did it, then refreshes the list so the
    ''' reactivated user disappears.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo gestioneerrori

        Dim apri As OleDb.OleDbCommand
        Dim lettura As OleDb.OleDbDataReader
        Dim inserisci As OleDb.OleDbDataAdapter

        Dim apriMySql As MySql.Data.MySqlClient.MySqlCommand
        Dim letturaMySql As MySql.Data.MySqlClient.MySqlDataReader
        Dim inserisciMySql As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim selezione As MySql.Data.MySqlClient.MySqlCommand
        Dim inserimento As MySql.Data.MySqlClient.MySqlCommand
        Dim inserimentoDT As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim valore As String
        Dim utentestringa, qualeutente As String
        Dim transazione As MySql.Data.MySqlClient.MySqlTransaction

        selezione = New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        selezione.Connection = objConnection


        ' The row's index maps back to the user ID through memo, which riempilista filled in list
        ' order.
        valore = "SELECT * FROM Utente WHERE ID = " & memo(ListBox1.SelectedIndex) & ""
        apriMySql = New MySql.Data.MySqlClient.MySqlCommand(valore, objConnection)
        letturaMySql = apriMySql.ExecuteReader
        letturaMySql.Read()
        ' Column 1 of the user row is used as the username in the log message.
        qualeutente = letturaMySql(1)
        letturaMySql.Close()

        valore = "UPDATE Utente SET Attivo='SI' WHERE ID = " & memo(ListBox1.SelectedIndex) & ""

        ' The update and the log insert share this transaction, so either both are committed or,
        ' via the error handler's Rollback, neither is.
        transazione = objConnection.BeginTransaction()
        apriMySql = New MySql.Data.MySqlClient.MySqlCommand(valore, objConnection, transazione)
        inserisciMySql = apriMySql.ExecuteScalar()

        utentestringa = Principale.TextBox6.Text
        valore = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"
        inserimento = New MySqlCommand(valore, objConnection, transazione)
        inserimento.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
        ' Time parts are concatenated without zero padding, e.g. 09:05:03 becomes "9:5:3" after
        ' the date text from Principale.DataMySql.
        inserimento.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        inserimento.Parameters.AddWithValue("@Testo", "L'Utente con username: " & qualeutente & " è stato riattivato")
        ' Principale.TextBox6 supplies the operator name stored with the log entry.
        inserimento.Parameters.AddWithValue("@Utente", utentestringa)
        inserimentoDT = inserimento.ExecuteScalar()
        transazione.Commit()
        ' Clearing the variable after Commit stops the error handler from calling Rollback on an
        ' already committed transaction if a later step fails.
        transazione = Nothing

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' riempilista opens the connection again on its own, so closing it just before is
        ' harmless.
        riempilista()

        Exit Sub

gestioneerrori:


        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim AppPath As String = Application.StartupPath
            Dim filename As String = AppPath + "\Error.log"
            File.AppendAllText(filename, Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If letturaMySql IsNot Nothing AndAlso Not letturaMySql.IsClosed Then letturaMySql.Close()
            ' Only runs while the transaction is still pending, undoing the Attivo change if the
            ' log insert or commit failed.
            If transazione IsNot Nothing Then transazione.Rollback()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Exit Sub
        End If
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' The button is enabled only for a real selection. Disabling it again is left to
        ' riempilista.
        If ListBox1.SelectedIndex <> -1 Then
            Button1.Enabled = True
        End If
    End Sub
End Class
