' Rebuilds a remote MySQL database from a local .sql dump, and checks the local user table to set
' the state of the main window's menus. iimporta drives the import: once a file is picked it runs
' Elimina, CREA2, Adegua2 and Importa2 in that order, so the remote tables are dropped, created
' again, adjusted and then filled, and it then writes a line to the local Operazioni table. Each
' remote method builds its own MySqlConnection from the address, database, user and password boxes
' on Principale. ControlloUtenti and the log write use the shared OleDb objConnection, opening it
' when it is closed and closing it when done. ControlloUtenti sets different menu items for zero,
' one or several active users, and for zero or several it opens a form for adding or choosing a
' user.
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.Common
Imports MySql.Data.MySqlClient
Imports System.IO.Compression

Partial Public Class ImportDB
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts the active users in the local Utente table and picks one of three cases: none,
    ''' exactly one, or more than one.
    ''' </summary>
    Private Sub ControlloUtenti()
        ' Any runtime error jumps to the Err_ block, which shows a message and appends a line to
        ' Error.log, so errors never reach the caller.
        On Error GoTo Err_

        Dim Tbl As String
        Dim objComm As OleDbCommand
        Dim objComm2 As OleDbCommand
        Dim objComm6 As OleDbCommand
        Dim objComm3 As OleDbCommand
        Dim objComm4 As OleDbCommand
        Dim objComm5 As OleDbCommand
        Dim objOleCmd As New OleDbCommand
        Dim objOleDR2 As OleDbDataReader
        Dim Sql As String
        Dim NameMD As String
        Dim CONTA As Integer
        Dim objOleRelazione As OleDbDataAdapter
        Dim Testo As String
        Dim objOleRel3 As OleDbDataAdapter

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objOleCmd.Connection = objConnection

        Sql = "SELECT count(*) FROM Utente WHERE Attivo='SI'"
        objComm = New OleDbCommand(Sql, objConnection)
        ' count(*) always yields one row, so the single Read is enough and Item(0) holds the
        ' number.
        objOleDR2 = objComm.ExecuteReader
        objOleDR2.Read()
        CONTA = objOleDR2.Item(0)
        objOleDR2.Close()

        If CONTA = 0 Then
            Principale.ToolStripMenuItem48.Enabled = False
            Principale.ToolStripMenuItem49.Enabled = False
            Principale.ToolStripMenuItem47.Enabled = True
            Principale.ToolStripMenuItem50.Enabled = False
            Principale.ToolStripMenuItem51.Enabled = False
            Principale.ToolStripMenuItem52.Enabled = False
            Principale.ToolStripMenuItem53.Enabled = False
            Principale.ToolStripMenuItem57.Enabled = False
            Principale.ElencoUtentiToolStripMenuItem.Enabled = False
            MsgBox("Per prima cosa inserire i dati dell'Utente Amministratore")
            InsUtente.MdiParent = Principale
            InsUtente.Show()

        Else
            ' Runs for any count of one or more, so it also runs in the single-user branch below.
            PRIMO = 0
        End If


        If CONTA = 1 Then
            Principale.ToolStripMenuItem47.Enabled = False
            Principale.ToolStripMenuItem48.Enabled = True
            Principale.ToolStripMenuItem51.Enabled = False
            Principale.ToolStripMenuItem52.Enabled = False
            Principale.ElencoUtentiToolStripMenuItem.Enabled = False
            Sql = "SELECT Nome FROM Utente WHERE Attivo='SI'"
            objComm2 = New OleDbCommand(Sql, objConnection)
            objOleDR2 = objComm2.ExecuteReader
            objOleDR2.Read()
            NameMD = objOleDR2.Item(0)
            objOleDR2.Close()
            ' Single quotes are doubled so the name can sit inside the SQL string literal, e.g.
            ' l'ottico becomes l''ottico.
            NameMD = NameMD.Replace("'", "''")
            ' Row 1 of Utente2 takes the name of the single active user.
            Sql = "UPDATE Utente2 SET Nome = '" + NameMD + "' WHERE ID=1"
            objComm6 = New OleDbCommand(Sql, objConnection)
            objOleRelazione = objComm6.ExecuteScalar
            Sql = "SELECT count(*) FROM Utente WHERE Attivo='NO'"
            objComm3 = New OleDbCommand(Sql, objConnection)
            objOleDR2 = objComm3.ExecuteReader
            objOleDR2.Read()
            ' CONTA is reused here for the inactive count, which is why this branch must end with
            ' Exit Sub: otherwise two or more inactive users would also trigger the CONTA > 1
            ' branch below.
            CONTA = objOleDR2.Item(0)
            objOleDR2.Close()
            ' Item 52 is re-enabled only when there are also inactive users.
            If CONTA > 0 Then
                Principale.ToolStripMenuItem52.Enabled = True
            End If
            Testo = Principale.TextBox6.Text
            Testo = Testo.Replace("'", "''")
            ' Now.Date becomes text in the current culture's date format, and the time is built
            ' without zero padding, so 14:05 is stored as 14:5.
            Sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','L''Utente Amministratore ha aviato il Software','" & Testo & "');"
            objComm4 = New OleDbCommand(Sql, objConnection)
            objOleRel3 = objComm4.ExecuteScalar
            ' This returns before the close at the end of the method, so in this branch
            ' objConnection is closed here first.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Exit Sub
        End If

        If CONTA > 1 Then
            Principale.ToolStripMenuItem47.Enabled = True
            Principale.ToolStripMenuItem48.Enabled = False
            Principale.ToolStripMenuItem49.Enabled = False
            Principale.ToolStripMenuItem50.Enabled = False
            Principale.ToolStripMenuItem51.Enabled = False
            Principale.ToolStripMenuItem52.Enabled = False
            Principale.ToolStripMenuItem53.Enabled = False
            Principale.ToolStripMenuItem57.Enabled = False
            Principale.ElencoUtentiToolStripMenuItem.Enabled = False
            SelUtente.MdiParent = Principale
            SelUtente.Show()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

' Normal flow also falls into this label, but Err.Number is 0 then, so nothing is shown or logged.
Err_:
        If Err.Number <> 0 Then
            ' Str puts a leading space before a positive number, so error 5 reads as " 5" in the
            ' message.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            ' Day, month and year are joined without padding, then hour and minute, Err.Erl, the
            ' form name and the error description, one line per error.
            Dim line As String = Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            System.IO.File.AppendAllText(path, line)
        End If
    End Sub

    Private Sub iimporta()

        OpenFileDialog2.Filter = "File Stxt (*.sql)|*.sql"
        OpenFileDialog2.InitialDirectory = Application.StartupPath
        OpenFileDialog2.Multiselect = False
        ' The dialog result is not checked; the File.Exists test below alone decides whether the
        ' import runs.
        OpenFileDialog2.ShowDialog()
        Dim FileSelezionato As String = OpenFileDialog2.FileName

        If System.IO.File.Exists(FileSelezionato) Then
            ' The order matters: the remote tables are dropped, created from the schema script,
            ' adjusted, and only then filled. An exception in any step propagates out of this
            ' method and skips the steps after it and the log line.
            Elimina()
            CREA2()
            Adegua2()
            Importa2(FileSelezionato)

            MsgBox("Importazione Remota Terminata.", Microsoft.VisualBasic.MsgBoxStyle.Information)

            ' The log goes to the local OleDb database through objConnection, not to the remote
            ' MySQL server.
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim objOleCmd As OleDbCommand
            Dim objOle As OleDbDataAdapter
            Dim Sql As Object
            Dim ScriviID As String

            Dim Testo22 As String = Principale.TextBox6.Text
            Testo22 = Testo22.Replace("'", "''")

            ScriviID = "Importato DB .sql"

            Sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','" & ScriviID & "','" & Testo22 & "');"

            objOleCmd = New OleDbCommand(Sql, objConnection)
            objOle = objOleCmd.ExecuteScalar()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Else
            MsgBox("Il file selezionato è stato rimosso.", Microsoft.VisualBasic.MsgBoxStyle.Critical)

        End If
    End Sub


    Private Sub Importa2(ByVal FileSelezionato As String)

        ' The connection string is built the same way as in Elimina and CREA2. The timeout of 30
        ' is in seconds.
        Dim mConnection As MySqlConnection = New MySqlConnection("Data Source=" + Principale.TextBoxiIndirizzo.Text + ";Database=" + Principale.TextBoxiDatabase.Text + ";User=" + Principale.TextBoxiUser.Text + ";Password=" + Principale.TextBoxiPassword.Text + ";Connect Timeout=30;")
        Dim Tempo As String = ""
        Dim rigaletta As String
        Dim objReader As System.IO.StreamReader

        If System.IO.File.Exists(FileSelezionato) Then

            objReader = Nothing
            rigaletta = Nothing
            objReader = New System.IO.StreamReader(FileSelezionato)
            rigaletta = objReader.ReadLine()
            Do While Not rigaletta Is Nothing
                ' Only INSERT statements are replayed; any other statement in the dump is skipped,
                ' because the tables come from CREA2. Rows for `Comuni` are never inserted, so
                ' that table keeps whatever CREA2 leaves in it.
                If (rigaletta.Contains("INSERT INTO ") Or rigaletta.Contains("INSERT INTO ")) And Not rigaletta.Contains("`Comuni`") Then
                    Tempo = Tempo + rigaletta
                    ' Continuation lines are joined with no separator until one contains ";". A
                    ' dump that ends before that ";" makes ReadLine return Nothing, which ends
                    ' the loop.
                    While rigaletta IsNot Nothing AndAlso Not rigaletta.Contains(";")
                        rigaletta = objReader.ReadLine()
                        Tempo = Tempo + rigaletta

                    End While

                    ' The connection is opened and closed again for each statement.
                    If mConnection.State = ConnectionState.Closed Then mConnection.Open()
                    Dim mComm As New MySqlCommand(Tempo, mConnection)
                    Dim objMyAdapter2 As MySqlDataAdapter
                    Dim objDR2 As MySqlDataReader
                    Dim Militare As String
                    ' A failing statement is swallowed, so its rows are lost without any message
                    ' and reading goes on with the next line.
                    Try
                        objMyAdapter2 = mComm.ExecuteScalar

                    Catch ex As Exception

                    End Try

                    If mConnection.State = ConnectionState.Open Then mConnection.Close()

                End If
                ' Tempo is cleared for every line, whether or not it started an INSERT, so
                ' statements never carry over.
                Tempo = ""
                rigaletta = objReader.ReadLine()
            Loop
            objReader.Close()

        Else
            MsgBox("File non trovato!", MsgBoxStyle.Critical)
        End If

        ' Shown in both branches, including after the "file not found" message; iimporta then
        ' shows its own completion message too.
        MsgBox("Importazione Terminata.", Microsoft.VisualBasic.MsgBoxStyle.Information)


    End Sub
    Private Sub Elimina()

        Dim mCommPur As MySqlCommand
        Dim mMyAdapterPur As MySqlDataAdapter
        Dim mConnection As New MySqlConnection("Data Source=" + Principale.TextBoxiIndirizzo.Text + ";Database=" + Principale.TextBoxiDatabase.Text + ";User=" + Principale.TextBoxiUser.Text + ";Password=" + Principale.TextBoxiPassword.Text + ";Connect Timeout=30;")
        Dim CommLista2 As String

        If mConnection.State = ConnectionState.Closed Then mConnection.Open()
        ' Every table goes in one statement, including Utente, Utente2 and Operazioni. CREA2 runs
        ' next and must create these tables again before Importa2's INSERTs can succeed.
        CommLista2 = "DROP TABLE `AggiornamentiV`, `Allarme`, `Anagrafica`, `ARTIVA`, `ClienteDDT`, `ClienteFattura`, `ClienteFatturaR`, `ClienteOrdinazione`, `ClientePreventivo`, `ClienteRicevutaFiscale`, `Comuni`, `ContattiFornitori`, `ContenutoDDT`, `ContenutoFattura`, `ContenutoFatturaR`, `ContenutoOrdinazione`, `ContenutoPreventivo`, `ContenutoRicevutaFiscale`, `DatiDDT`, `DatiFatture`, `DatiHardware`, `DatiMail`, `DatiOrdinazione`, `DatiPreventivi`, `DatiSoftware`, `DDT`, `DettaglioLenteDX`, `DettaglioLenteSX`, `DettaglioMontatura`, `Dipendenti`, `Fatture`, `FattureR`, `Fornitori`, `TORVALIOOpzioni`, `IntestazioneDDT`, `IntestazioneFattura`, `IntestazioneFatturaR`, `IntestazioneOrdinazione`, `IntestazionePreventivi`, `IntestazioneRicevutaFiscale`, `IvaFatture`, `IvaFattureR`, `IvaOrdinazioni`, `IvaPreventivi`, `IvaRicFisc`, `LentineScheda`, `LentiOcchialiDX`, `LentiOcchialiSX`, `Listini`, `ListiniV`, `Magazzino`, `Materiale`, `Merce`, `Misura`, `Montature`, `Movimenti`, `Occhiali`, `Operazioni`, `OpzioniIva`, `Ordinazioni`, `Pagamento`, `PermessoListini`, `Preventivi`, `Privacy`, `Rappresentanti`, `ReteOnLine`, `RicevuteFiscali`, `Scadenzario`, `Scheda21Punti`, `ScontiFornitori`, `SetPointFidelity`, `SMTP`, `StatCli`, `TABAGG`, `TabCodaCaricoCodBar`, `TabCodaStampaCodBar`, `Table01`, `Table02`, `Table03`, `Table03RF`, `Table04`, `Table05`, `Table06`, `Table07`, `Table08`, `Table09`, `Table10`, `Table11`, `Table12`, `Table13`, `Table14`, `Table15`, `Table16`, `Table17`, `Table18`, `Table19`, `Table20`, `TABNumeroV`, `TabPrivacy`, `TessereFidelity`, `Utente`, `Utente2`, `Visite`;"
        mCommPur = New MySqlCommand(CommLista2, mConnection)
        Try
            ' There is no Catch, so when the drop fails the connection is still closed, but the
            ' exception reaches iimporta and stops the import before CREA2.
            mMyAdapterPur = mCommPur.ExecuteScalar
        Finally
            If mConnection.State = ConnectionState.Open Then mConnection.Close()
        End Try


    End Sub



    ''' <summary>
    ''' The remote tables that Elimina dropped, made again empty from the schema of the remote
    ''' database shipped beside the program, so that the dump's INSERTs find them.
    ''' </summary>
    Private Sub CREA2()
        Dim mConnection As New MySqlConnection("Data Source=" + Principale.TextBoxiIndirizzo.Text + ";Database=" + Principale.TextBoxiDatabase.Text + ";User=" + Principale.TextBoxiUser.Text + ";Password=" + Principale.TextBoxiPassword.Text + ";Connect Timeout=30;")
        If mConnection.State = ConnectionState.Closed Then mConnection.Open()
        ' The whole schema file from the MySql folder under the start-up path is sent as a single
        ' command text. A missing file or a failing statement throws to iimporta.
        Dim mComm As New MySqlCommand(System.IO.File.ReadAllText(Application.StartupPath & "\MySql\contabilita.sql"), mConnection)
        mComm.ExecuteNonQuery()
        If mConnection.State = ConnectionState.Open Then mConnection.Close()
    End Sub

    ''' <summary>
    ''' Adegua le tabelle del server remoto, nello stesso ordine di Principale.AggiornaDBINTERNET.
    ''' </summary>
    Private Sub Adegua2()
        ' The calls run strictly in this sequence. Any exception that escapes one of them skips
        ' the remaining adjustments and Importa2.
        i2TabFidelity()
        i2Tab21Punti()
        i2TabLentineScheda()
        i2TabFatture()
        i2TabScadenzario()
        i2TabVisite()
        i2TabFornitori()
        i2TabOrdinazioni()
        i2TabFattureR()
        i2TabFattureR2()
        i2TabFattureR3()
        i2TabRicFisc()
        i2TabReteOnLine()
        i2TabAGG()
        i2TabAllarme()
        i2TabNumeroV()
        i2TabPrivacy()
        i2TabVisiteTI()
        i2TabFattPrez3()
    End Sub
End Class
