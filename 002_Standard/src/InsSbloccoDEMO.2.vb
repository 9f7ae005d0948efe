''' <summary>
''' When the form loads, it reads a hardware code and a suggested unlock code from the Access
''' database named on the main form. It then asks the user for an unlock code in an input box
''' prefilled with that suggestion, and stores the answer in the software table. One shared
''' connection field serves every query: it is opened at the start and closed after the update or in
''' the error handler. Any error is shown to the user and appended to Error.log.
''' </summary>
Public Class InsSbloccoDEMO
    ''' <summary>
    ''' The connection string is built when the form object is created, so Principale.TextBox5 must
    ''' already hold the database path by then.
    ''' </summary>
    Private objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" _
  & Principale.TextBox5.Text & ";Persist Security Info=False")

    Private Sub InsSbloccoDEMO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Err.Clear()
        ' Any failing step below jumps to Error1, skipping the remaining queries.
        On Error GoTo Error1
        Dim CodiceHD As String
        Dim Codice As String
        Dim StrSQL As String
        Dim objCommand As OleDb.OleDbCommand
        Dim objAdapter As OleDb.OleDbDataAdapter
        Dim Riga As Integer
        Dim DataControllo As Date
        Dim sSuggerito As String
        Dim objCommand1 As OleDb.OleDbCommand
        Dim objReader1 As OleDb.OleDbDataReader
        Dim Telefono As String
        Telefono = Principale.TextBox2.Text.ToString
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'Calcola Codice Hardware
        StrSQL = "SELECT CodiceHD FROM DatiHardware"
        objCommand1 = New OleDb.OleDbCommand(StrSQL, objConnection)
        objReader1 = objCommand1.ExecuteReader
        ' Only the first row is used; if the table is empty, reading the column fails and control
        ' goes to Error1.
        objReader1.Read()
        CodiceHD = objReader1(0)
        objReader1.Close()
        'Cerca Codice Sblocco Suggerito 01/07/2009
        StrSQL = "SELECT Sblocco FROM DatiSoftware"
        Dim objCommand2 As OleDb.OleDbCommand
        objCommand2 = New OleDb.OleDbCommand(StrSQL, objConnection)
        Dim objReader2 As OleDb.OleDbDataReader
        objReader2 = objCommand2.ExecuteReader
        objReader2.Read()
        sSuggerito = objReader2(0)
        objReader2.Close()
        'Salva gli inserimenti
        Codice = InputBox("Comunicare il numero " & CodiceHD & "970086 al fornitore" & Chr(13) & " per ottenere il codice di accesso" & Chr(13) & Chr(13) & "Telefonare al numero" & Telefono, "INSERIMENTO CODICE DI SBLOCCO", sSuggerito)
        ' InputBox returns an empty string on Cancel or a cleared field, so the suggested code is
        ' saved instead.
        If Codice = "" Then
            Codice = sSuggerito
        End If
        Riga = 0
        DataControllo = Date.Now
        ' Only the row with ID 0 is changed; if no such row exists, nothing is written and no
        ' error is raised.
        StrSQL = "UPDATE DatiSoftware SET Sblocco=? WHERE ID = 0;"
        objCommand = New OleDb.OleDbCommand(StrSQL, objConnection)
        objCommand.Parameters.AddWithValue("?", Codice)
        objAdapter = objCommand.ExecuteScalar
        'Chiudi collegamento DB
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        GoTo Uscita
Error1:
        If Err.Number <> 0 Then
            If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The date and time parts are not zero-padded, and Erl is 0 because the statements
            ' carry no numeric labels.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If


Uscita:
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
End Class
