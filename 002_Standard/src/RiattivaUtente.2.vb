' Shows the inactive users who are not administrators from an OLE DB (Jet) database and
' reactivates the one the operator picks, then logs that in the Operazioni table. On load,
' riempilista fills ListBox1 and stores each row's ID in memo at the same index. Selecting a row
' enables Button1. Clicking it updates that user, writes the log row and calls riempilista again.
' Both routines share one connection, opening it when closed and closing it before they finish.
Imports System.IO
Imports System.Data.OleDb


Public Class RiattivaUtente
    ''' <summary>
    ''' Holds Utente IDs in ListBox1 row order, so memo(i) is the ID of list row i; riempilista
    ''' resizes it.
    ''' </summary>
    Dim memo(500) As Integer
    ''' <summary>
    ''' The database file path comes from Principale.TextBox5 and is read once, when the form is
    ''' created.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim objDataSet As DataSet
    Dim objDataView As DataView
    Dim objCurrencyManager As CurrencyManager


    Private Sub RiattivaUtente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        riempilista()
    End Sub
    ''' <summary>
    ''' Counts the matching rows first so the loop reads exactly conta rows and memo fits them. For
    ''' example, with 3 inactive users, ReDim memo(3) gives indexes 0..3 and rows 0..2 are filled.
    ''' </summary>
    Private Sub riempilista()
        On Error GoTo Errore
        Dim conta As Integer
        ListBox1.Items.Clear()
        Dim i As Integer
        Dim ComandoCorrente As OleDbCommand
        Dim comando As OleDbCommand
        Dim stringa As String
        Dim datareader As OleDbDataReader
        Dim dataReader1 As OleDbDataReader

        Dim cmd As New OleDbCommand

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cmd.Connection = objConnection

        ListBox1.Items.Clear()
        ' Uses the same filter as the SELECT below so the count and the rows read stay in step.
        stringa = "SELECT Count(*) FROM Utente WHERE Ruolo <> 'Amministratore' AND Attivo='" & "NO" & "'"
        comando = New OleDbCommand(stringa, objConnection)
        dataReader1 = comando.ExecuteReader

        dataReader1.Read()
        conta = dataReader1.GetValue(0)
        dataReader1.Close()

        stringa = "SELECT * FROM Utente WHERE Ruolo <> 'Amministratore' AND Attivo='NO'"
        ComandoCorrente = New OleDbCommand(stringa, objConnection)
        datareader = ComandoCorrente.ExecuteReader
        ' ReDim without Preserve drops the IDs from any earlier fill.
        ReDim memo(conta)
        For i = 0 To conta - 1
            datareader.Read()
            ' Columns are taken by position: 1 and 2 form the shown name, 4 follows "Ruolo :", and
            ' 0 is the ID kept in memo.
            ListBox1.Items.Add(datareader.GetValue(1) & " " & datareader.GetValue(2) & "    Ruolo : " & datareader.GetValue(4) & " ")
            memo(i) = datareader.GetValue(0)
        Next
        datareader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' Stays disabled until a new selection, both after load and after a reactivation.
        Button1.Enabled = False
        Exit Sub

Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString() + " in Form " + Me.Name.ToString() + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If dataReader1 IsNot Nothing AndAlso Not dataReader1.IsClosed Then dataReader1.Close()
            If datareader IsNot Nothing AndAlso Not datareader.IsClosed Then datareader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If
        Exit Sub
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo Errore
        Dim ComandoCorrente As OleDbCommand
        Dim dataAdapter As OleDbDataAdapter
        Dim comando As OleDbCommand
        Dim cmd As New OleDbCommand

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cmd.Connection = objConnection

        Dim stringa As String
        Dim datareader As OleDbDataReader
        ' The selected index picks the ID from memo. The reader is read once only to get the
        ' username in column 1 for the log text.
        stringa = "SELECT * FROM Utente WHERE ID = " & memo(ListBox1.SelectedIndex) & ""
        ComandoCorrente = New OleDbCommand(stringa, objConnection)
        datareader = ComandoCorrente.ExecuteReader
        datareader.Read()

        ' Setting Attivo to 'SI' takes the user out of the Attivo='NO' filter, so the refill drops
        ' that row.
        stringa = "UPDATE Utente SET Attivo='SI' WHERE ID = " & memo(ListBox1.SelectedIndex) & ""
        comando = New OleDbCommand(stringa, objConnection)
        dataAdapter = comando.ExecuteScalar()

        Dim testoaggiunto As String
        testoaggiunto = Principale.TextBox6.Text
        Dim testo1 As String
        ' Doubling single quotes lets the text sit inside a quoted SQL literal.
        testoaggiunto = testoaggiunto.Replace("'", "''")
        testo1 = datareader.GetValue(1)
        testo1 = testo1.Replace("'", "''")

        ' Hour and minute are not zero-padded, so 9:05 is stored as "9:5". The TextBox6 text fills
        ' the Utente column.
        stringa = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','L''Utente con username: " & testo1 & " è stato riattivato','" & testoaggiunto & "');"
        comando = New OleDbCommand(stringa, objConnection)
        dataAdapter = comando.ExecuteScalar()
        datareader.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' riempilista opens the connection again itself and also disables Button1.
        riempilista()
        Exit Sub

Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString() + " in Form " + Me.Name.ToString() + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If datareader IsNot Nothing AndAlso Not datareader.IsClosed Then datareader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If
        Exit Sub
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Only enables the button; -1 means no row is selected.
        If ListBox1.SelectedIndex <> -1 Then
            Button1.Enabled = True
        End If
    End Sub
End Class
