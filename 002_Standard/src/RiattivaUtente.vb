' Lists the Utente records that are not administrators and have Attivo = 'NO', and lets the user
' reactivate one. riempilista reads the matching count first, sizes memo to it, then fills
' ListBox1 and memo in the same order, so a list index maps straight to a user ID. Button1 stays
' disabled until an item is selected. Clicking it sets Attivo to 'SI', writes a record to
' Operazioni and reloads the list, which drops the reactivated user.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Partial Public Class RiattivaUtente
    ''' <summary>
    ''' memo(i) is the Utente ID shown at ListBox1 position i; riempilista resizes it to the count.
    ''' </summary>
    Dim memo(500) As Integer
    ''' <summary>
    ''' The field initializer reads Principale.TextBox5 when this form is created, so that text at
    ''' that moment becomes the Jet database file for every query here.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & _
                    ";Persist Security Info=False")

    Dim objDataSet As DataSet
    Dim objDataView As DataView
    Dim objCurrencyManager As CurrencyManager

    Private Sub RiattivaUtente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        riempilista()
    End Sub

    Private Sub riempilista()

        On Error GoTo L0


        Dim objCmd As New OleDbCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCmd.Connection = objConnection
        ListBox1.Items.Clear()

        Dim recordcont As Integer

        ' The count bounds the read loop below, and ReDim gives memo recordcont + 1 slots, one
        ' more than the loop fills.
        Dim SQLstringa = "SELECT Count(*) FROM Utente WHERE Ruolo <> 'Amministratore' AND Attivo='NO'"
        Dim objcmdcount As New OleDbCommand(SQLstringa, objConnection)
        Dim objreadercount As OleDB.OleDbDataReader

        objreadercount = objcmdcount.ExecuteReader()
        objreadercount.Read()
        recordcont = objreadercount(0)
        ReDim memo(recordcont)

        objreadercount.Close()

        SQLstringa = "SELECT * FROM Utente WHERE Ruolo <> 'Amministratore' AND Attivo='NO'"
        Dim objCmd2 As New OleDbCommand(SQLstringa, objConnection)
        Dim objReader As OleDB.OleDbDataReader

        objReader = objCmd2.ExecuteReader()

        ' The loop runs for the count returned by the first query, not until the second reader
        ' runs out of rows.
        For Elenco As Integer = 0 To recordcont - 1
            objReader.Read()
            ' Columns are read by position. Column 0 goes into memo and is the value Button1_Click
            ' matches against ID.
            ListBox1.Items.Add(objReader(1) & " " & objReader(2) & "    Ruolo : " & objReader(4) & " ")
            memo(Elenco) = objReader(0)
        Next
        objReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The list was just cleared and refilled with nothing selected, so the button stays off
        ' until ListBox1_SelectedIndexChanged enables it.
        Button1.Enabled = False
L0:
        If Err.Number <> 0 Then

            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Filename = Application.StartupPath & "\Error.log"

            File.AppendAllText(Filename, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' Either reader may still be open if an error came mid-read, so each is closed before
            ' the connection.
            If objreadercount IsNot Nothing AndAlso Not objreadercount.IsClosed Then objreadercount.Close()
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        On Error GoTo L0


        Dim objCmd As New OleDbCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCmd.Connection = objConnection

        ' memo(ListBox1.SelectedIndex) maps the selected list row back to its ID. This reader
        ' stays open until after the INSERT, because the username in column 1 is read from it
        ' later.
        Dim SQLstringa = "SELECT * FROM Utente WHERE ID = " & memo(ListBox1.SelectedIndex) & ""
        Dim objCmd2 As New OleDbCommand(SQLstringa, objConnection)
        Dim objReader2 As OleDB.OleDbDataReader
        objReader2 = objCmd2.ExecuteReader()
        objReader2.Read()

        SQLstringa = "UPDATE Utente SET Attivo='SI' WHERE ID = " & memo(ListBox1.SelectedIndex) & ""

        Dim objCmd1 As New OleDbCommand(SQLstringa, objConnection)
        Dim objDataAdapter1 As OleDb.OleDbDataAdapter

        ' ExecuteScalar runs the UPDATE. Its return value is not used again.
        objDataAdapter1 = objCmd1.ExecuteScalar()

        Dim appoggiotesto As String = Principale.TextBox6.Text

        Dim appoggionomeutente As String = objReader2(1)

        ' Data and Ora are written as text. Ora has no zero padding, so 9 hours and 5 minutes
        ' becomes "9:5". The two "?" markers are filled in order by Testo, then Utente.
        SQLstringa = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);"
        Dim objCmd3 As New OleDbCommand(SQLstringa, objConnection)
        objCmd3.Parameters.AddWithValue("@Testo", "L'Utente con username: " & appoggionomeutente & " è stato riattivato")
        objCmd3.Parameters.AddWithValue("@Utente", appoggiotesto)
        Dim objDataAdapter3 As OleDb.OleDbDataAdapter

        objDataAdapter3 = objCmd3.ExecuteScalar()

        objReader2.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' riempilista opens and closes the connection on its own, so it is called only after the
        ' connection has been closed here.
        riempilista()

L0:
        If Err.Number <> 0 Then

            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Filename = Application.StartupPath & "\Error.log"

            File.AppendAllText(Filename, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If objReader2 IsNot Nothing AndAlso Not objReader2.IsClosed Then objReader2.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' The integer 1 converts to True.
        If ListBox1.SelectedIndex <> -1 Then Button1.Enabled = 1
    End Sub
End Class
