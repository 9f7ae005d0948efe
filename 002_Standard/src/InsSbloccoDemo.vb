' When the form loads, it reads the hardware code and the current unlock value from a Jet database
' whose path comes from the main form, shows them in an input prompt, and writes the entered value
' back. Any error jumps to a handler at the end that closes the connection, shows a message and
' appends a line to Error.log beside the executable.
Imports System.Windows.Forms.Form
Imports System.Data.OleDb
Imports System.Data.SqlClient
Public Class InsSbloccoDEMO
    ''' <summary>
    ''' The connection string is built when the form instance is created, so the database path is
    ''' taken from Principale.TextBox5 at that moment and later edits to that box do not reach this
    ''' instance.
    ''' </summary>
    Dim objConnection As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Private Sub InsSbloccoDEMO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo vediErrore

        Dim Sviluppo, newSbloccoHD, VecchioSblocco, NUMERO As String
        Dim r As Integer
        Dim cmd1, cmd2, cmd3 As OleDbCommand

        Sviluppo = Principale.TextBox2.Text.ToString

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        'RECUPERO INFORMAZIONI
        Dim Query As String = "SELECT CodiceHD FROM DatiHardware"
        cmd2 = New OleDbCommand(Query, objConnection)
        Dim DR As OleDbDataReader = cmd2.ExecuteReader
        ' Only the first row is used; if the table is empty, reading DR(0) throws and control goes
        ' to vediErrore.
        DR.Read()
        newSbloccoHD = DR(0)
        DR.Close()
        Query = "SELECT Sblocco FROM DatiSoftware"
        cmd3 = New OleDbCommand(Query, objConnection)
        Dim DR1 As OleDbDataReader = cmd3.ExecuteReader
        DR1.Read()
        VecchioSblocco = DR1(0)
        DR1.Close()
        ' The old unlock value is the default text, so confirming without typing keeps it
        ' unchanged.
        Dim Sblocco As String = InputBox("Comunicare il numero " & newSbloccoHD & "970086 al fornitore" & vbCr & " per ottenere il codice di accesso" & vbCr & vbCr & "Telefonare al numero" & Sviluppo, "INSERIMENTO CODICE DI SBLOCCO", VecchioSblocco)
        ' Cancel and an emptied box both return an empty string, so both fall back to the old
        ' value.
        If Sblocco = "" Then
            'Se pigio annulla lascio il sistema bloccato
            Sblocco = VecchioSblocco
        End If
        r = 0
        Dim d As Date = Date.Now
        ' Only the row with ID 0 is updated; OleDb binds parameters by position, so the "?" name
        ' only fixes the order.
        Query = "UPDATE DatiSoftware SET Sblocco=? WHERE ID = 0;"
        cmd1 = New OleDbCommand(Query, objConnection)
        cmd1.Parameters.AddWithValue("?", Sblocco)
        Dim da As OleDbDataAdapter
        da = cmd1.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

' Normal completion also reaches this label with Err.Number at 0, so the block below is skipped.
vediErrore:
        If Err.Number <> 0 Then
            If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strNomeFile As String
            ' indica il nome del percorso
            strNomeFile = Application.StartupPath & "\Error.log"
            'Messaggio di errore da inviare al log
            Dim send As String = ""
            send = System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            'Scrivi l'errore sul file
            IO.File.AppendAllText(strNomeFile, send)
            Exit Sub
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
End Class
