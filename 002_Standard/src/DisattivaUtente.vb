' Lists the users who are active and not administrators, and lets the operator deactivate the
' selected one. Loading the form fills ListBox1 and records each user's ID in memo at the same
' position as its list item. Button1_Click uses that ID to set Attivo to 'NO', writes an entry in
' Operazioni and refills the list. Every routine opens the shared connection if it is closed and
' closes it before returning, including on its error path.
Imports System.IO
Public Class DisattivaUtente
    ''' <summary>
    ''' Parallel to ListBox1.Items: memo(i) is the Utente ID shown at list position i, so the list
    ''' and memo must be filled together.
    ''' </summary>
    Dim memo(50000) As Integer
    ''' <summary>
    ''' The Jet database path is read from Principale.TextBox5 once, when this form is created.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Private objDataSet As DataSet
    Private objDataView As DataView
    Private objCurrencyManager As System.Windows.Forms.CurrencyManager

    Private Sub DisattivaUtente_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        riempilista()
    End Sub

    ''' <summary>
    ''' Reloads the list and memo from the database and leaves Button1 disabled until a new
    ''' selection is made.
    ''' </summary>
    Private Sub riempilista()
        On Error GoTo err_

        Dim ObjCommand1 As New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ObjCommand1.Connection = objConnection


        ListBox1.Items.Clear()
        Dim ObjCommand, ObjCommand2 As OleDb.OleDbCommand
        Dim MydataReader, afterread As OleDb.OleDbDataReader
        Dim num As Integer
        Dim strSQL As String

        ' This count must use the same WHERE clause as the query below, because the loop reads
        ' at most num rows and stores one ID per list item.
        strSQL = "SELECT Count(*) FROM Utente WHERE Ruolo <> 'Amministratore' AND Attivo='SI'"
        ObjCommand = New OleDb.OleDbCommand(strSQL, objConnection)
        afterread = ObjCommand.ExecuteReader
        afterread.Read()
        num = CInt(afterread(0))
        afterread.Close()

        strSQL = "SELECT * FROM Utente WHERE Ruolo <> 'Amministratore' AND Attivo='SI'"
        ObjCommand2 = New OleDb.OleDbCommand(strSQL, objConnection)
        MydataReader = ObjCommand2.ExecuteReader

        ' Stops at the counted number of rows or at the end of the reader, whichever comes first.
        For j As Integer = 0 To num - 1
            If Not MydataReader.Read() Then Exit For
            ListBox1.Items.Add(MydataReader.Item(1) & " " & MydataReader.Item(2) & "    " & "Ruolo : " & MydataReader.Item(4) & " ")
            ' Example: if the third row read has ID 17, item 2 shows that user and memo(2) = 17.
            memo(j) = MydataReader.Item(0)
        Next
        MydataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' The list was just rebuilt, so a previous selection no longer applies.
        Button1.Enabled = False
        Exit Sub
' On any failure, shows a message, appends a dated entry to Error.log in the application folder,
' then releases open resources.
err_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString + "/" + Now.Month.ToString + "/" + Now.Year.ToString + " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        ' Closes only the readers that are still open, so that the next call finds the connection
        ' closed and can open it again.
        If afterread IsNot Nothing AndAlso Not afterread.IsClosed Then afterread.Close()
        If MydataReader IsNot Nothing AndAlso Not MydataReader.IsClosed Then MydataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        On Error GoTo err_

        Dim ObjCommand As New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ObjCommand.Connection = objConnection
        Dim MydataReader As OleDb.OleDbDataReader
        Dim strSQL As String
        Dim objCommand1 As OleDb.OleDbCommand
        Dim objCommand2 As OleDb.OleDbCommand
        Dim user As String

        ' Example: selecting item 2 looks up memo(2), so the query becomes WHERE ID = 17.
        strSQL = "SELECT * FROM Utente WHERE ID = " & memo(ListBox1.SelectedIndex) & ""
        objCommand2 = New OleDb.OleDbCommand(strSQL, objConnection)
        MydataReader = objCommand2.ExecuteReader
        ' The row is read before the UPDATE so that the username is still available for the log
        ' entry.
        MydataReader.Read()

        strSQL = "UPDATE Utente SET Attivo='NO' WHERE ID = " & memo(ListBox1.SelectedIndex) & ""
        objCommand1 = New OleDb.OleDbCommand(strSQL, objConnection)
        Dim da2 As OleDb.OleDbDataAdapter = objCommand1.ExecuteScalar


        Dim oper As String
        oper = Principale.TextBox6.Text
        ' Doubles single quotes so names stay inside the SQL string literal, e.g. O'Neil becomes
        ' O''Neil.
        oper = oper.Replace("'", "''")
        user = MydataReader.Item(1)
        user = user.Replace("'", "''")

        'Registrazione Operazione
        strSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','L''Utente con username: " & user & " è stato disattivato','" & oper & "');"
        Dim ObjCommand3 As New OleDb.OleDbCommand(strSQL, objConnection)
        Dim da As OleDb.OleDbDataAdapter = ObjCommand3.ExecuteScalar
        MydataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' Refills the list, which drops the deactivated user because its Attivo is no longer 'SI'.
        riempilista()
        Exit Sub
err_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString + "/" + Now.Month.ToString + "/" + Now.Year.ToString + " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        If MydataReader IsNot Nothing AndAlso Not MydataReader.IsClosed Then MydataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' A selection of -1 means nothing is selected, so the button stays as it was.
        If ListBox1.SelectedIndex <> -1 Then Button1.Enabled = True
    End Sub

End Class
