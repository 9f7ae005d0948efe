' Lets the user sign in to a remote MySQL network with a name, password and local name, then
' prepares remote tables and pulls remote data for that network in the background. When the form
' is shown, carica refills the three text boxes from the local Jet table ReteOnLine. Button1 runs
' connetti, which checks internet access, validates the three values against TABRete, stores the
' result in Principale and back in ReteOnLine, and calls ControlloDB. ControlloDB starts
' BackgroundWorker1 once per form instance; its DoWork makes sure each listed local table has a
' remote twin named table + OL + network ID, creating it or appending trailing columns, then
' imports confirmed remote loads into the local Merce, Materiale, Movimenti and Table20 tables and
' closes the form. The two connection fields are shared by every method, and most steps open them
' when closed and close them again when done.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Net.Mail
Imports excel = Microsoft.Office.Interop.Excel
Imports System.IO
Imports System.Drawing.Printing
Public Class SelROL
    '**********
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Remote MySQL connection built from Principale's MySQL text boxes at form creation. connetti
    ''' replaces it with a fresh one built from the same boxes before validating, so the values
    ''' present at click time are the ones used; the worker thread then reuses this object,
    ''' reopening it per step.
    ''' </summary>
    Dim objConnection2 As New MySqlConnection("Data Source=" & Principale.TextBoxDominioMySql.Text & ";Database=" & Principale.TextBoxDataBaseMySql.Text & ";User=" & Principale.TextBoxUserMySql.Text & ";Password=" & Principale.TextBoxPassMySql.Text & ";Connect Timeout=30;")
    '**********
    Dim StatoInternet As Int32
    Dim Connessione As Boolean
    ''' <summary>
    ''' Win32 wininet call; returns True when the system reports a connection and writes state flags
    ''' into Description. ReservedValue is always passed as 0 here.
    ''' </summary>
    Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef Description As Int32, ByVal ReservedValue As Int32) As Boolean
    '**********
    Dim avvio As Int32 = 0
    ''' <summary>
    ''' IDRete and NomeLocale copy the network ID and local name that connetti writes to Principale,
    ''' so the worker can build remote table names and filter loads by destination without reading
    ''' Principale from its own thread.
    ''' </summary>
    Dim IDRete As String = ""
    Dim NomeLocale As String = ""
    ' What connetti reads from Principale for BackgroundWorker1, whose thread has a Principale of its own.
    Dim StringaRete As String = ""
    Public WithEvents TCP00 As New System.Net.WebClient

    Private Sub SelROL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Refills TextBox1 to TextBox3 from ReteOnLine. It counts rows first, so an empty table skips
    ''' the read; with rows present it reads only the first, and fills the boxes from its columns 2,
    ''' 3 and 4 only when column 0 is non-zero, otherwise the boxes keep their designer values. Any
    ''' error shows a message, and the Finally closes the connection whether the read succeeded or
    ''' not.
    ''' </summary>
    Private Sub carica()
        Try
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strsql As Object
        Dim comando2 As OleDbCommand
        Dim DataReader2 As OleDbDataReader
        Dim num2 As Int32
        strsql = "SELECT count(*) FROM ReteOnLine"
        comando2 = New OleDbCommand(strsql, objConnection)
        DataReader2 = comando2.ExecuteReader()
        DataReader2.Read()
        num2 = DataReader2.Item(0)
        DataReader2.Close()
        If num2 > 0 Then
            strsql = "SELECT * FROM ReteOnLine"
            Dim comando As New OleDbCommand(strsql, objConnection)
            Dim DataReader As OleDbDataReader = comando.ExecuteReader()
            DataReader.Read()
            If DataReader.Item(0) <> 0 Then
                TextBox1.Text = DataReader.Item(2).ToString
                TextBox2.Text = DataReader.Item(3).ToString
                TextBox3.Text = DataReader.Item(4).ToString
            End If
            DataReader.Close()
        End If
        Catch ex As Exception
            ' Err.Number is still set from the caught exception, so the message shows its code.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Finally
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The saved login is loaded only once the form is visible; the cursor then goes to the name
    ''' box.
    ''' </summary>
    Private Sub SelROL_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        carica()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Button1 is the only entry point to the login and, through it, to the background work.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        connetti()
    End Sub
    ''' <summary>
    ''' Validates the name, password and local name in TextBox1 to TextBox3 against the remote
    ''' TABRete table and, on a match, records the network ID locally and starts the background
    ''' preparation. The first Try only checks connectivity and rebuilds the connection; the jump to
    ''' avanti moves the real work out of that Try so its own handler can close both connections on
    ''' failure.
    ''' </summary>
    Private Sub connetti()
        Try
            ConnessioneInternet()
            ' Both conditions must hold: Principale.TextBoxInternetCheck must read "1" and wininet
            ' must report a connection. If either fails the form closes without contacting the
            ' server.
            If Principale.TextBoxInternetCheck.Text = "1" And Connessione = True Then
                Principale.ModuloRicercaOnLine()
                ' Rebuilt after ModuloRicercaOnLine so the connection uses whatever the MySQL text
                ' boxes hold at this moment.
                objConnection2 = New MySqlConnection("Data Source=" & Principale.TextBoxDominioMySql.Text & ";Database=" & Principale.TextBoxDataBaseMySql.Text & ";User=" & Principale.TextBoxUserMySql.Text & ";Password=" & Principale.TextBoxPassMySql.Text & ";Connect Timeout=30;")
                ' Taken here on the UI thread; SincronizzaCaricoPerRemoto opens its second
                ' connection from this string.
                StringaRete = objConnection2.ConnectionString
                GoTo avanti
            Else
                MsgBox("Nessuna connessione Internet!", MsgBoxStyle.Critical)
                Principale.ToolStripStatusLabel2.Text = "Rete On Line OFF"
                ' Me.Close only closes the form; execution continues to Exit Sub below, so avanti
                ' is never reached on this branch.
                Me.Close()
            End If
        Catch ex As Exception
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per failure to Error.log beside the executable, stamped
            ' day/month/year and hour:minute without zero padding, so day 5, month 3 at 9:07 is
            ' written as 5/3/<year> Ora:9:7.
            Dim filename As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filename, DateTime.Now.Day.ToString + "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End Try
        ' Reached only after the failure branch or the Catch; the success path leaves the Try
        ' through GoTo avanti.
        Exit Sub
avanti:
        Try
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            Dim strsql As Object
            Dim comando2 As MySqlCommand
            Dim DataReader2 As MySqlDataReader
            Dim num2 As Int32
            ' Parameterised count of TABRete rows matching all three values at once; zero means
            ' the login is rejected.
            strsql = "SELECT count(*) FROM `TABRete` WHERE `Nome`=@Nome AND `PasswordX`=@PasswordX AND `NomeLocale`=@NomeLocale"
            comando2 = New MySqlCommand(strsql, objConnection2)
            comando2.Parameters.AddWithValue("@Nome", TextBox1.Text)
            comando2.Parameters.AddWithValue("@PasswordX", TextBox2.Text)
            comando2.Parameters.AddWithValue("@NomeLocale", TextBox3.Text)
            DataReader2 = comando2.ExecuteReader()
            DataReader2.Read()
            num2 = DataReader2.Item(0)
            DataReader2.Close()
            If num2 > 0 Then

                ' Same filter again to read IDRete; if several rows match, the first one returned
                ' is used.
                strsql = "SELECT IDRete FROM `TABRete` WHERE `Nome`=@Nome AND `PasswordX`=@PasswordX AND `NomeLocale`=@NomeLocale"
                Dim comando2A As New MySqlCommand(strsql, objConnection2)
                comando2A.Parameters.AddWithValue("@Nome", TextBox1.Text)
                comando2A.Parameters.AddWithValue("@PasswordX", TextBox2.Text)
                comando2A.Parameters.AddWithValue("@NomeLocale", TextBox3.Text)
                Dim DataReader2A As MySqlDataReader = comando2A.ExecuteReader()
                DataReader2A.Read()
                ' The ID and local name go to Principale for the rest of the program and to this
                ' form's fields for the worker thread.
                Principale.TextBoxROL.Text = DataReader2A.Item(0)
                Principale.TextBoxLocal.Text = TextBox3.Text
                IDRete = Principale.TextBoxROL.Text
                NomeLocale = Principale.TextBoxLocal.Text
                DataReader2A.Close()
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                ' Saves the accepted login in the local ReteOnLine row whose CODICE is 0, so
                ' carica can refill the boxes the next time the form opens. Values are embedded
                ' with single quotes doubled. If no row has CODICE 0, the UPDATE changes nothing
                ' and no row is added.
                strsql = "UPDATE ReteOnLine SET ID=" & Principale.TextBoxROL.Text.Replace("'", "''") & ", Nome='" & TextBox1.Text.Replace("'", "''") & "',PasswordX='" & TextBox2.Text.Replace("'", "''") & "',NomeLocale='" & Principale.TextBoxLocal.Text.Replace("'", "''") & "' WHERE CODICE=0"
                Dim comando2a2 As New OleDbCommand(strsql, objConnection)
                ' ExecuteScalar only runs the UPDATE; its result is not used.
                Dim DataReader2a2 As OleDbDataAdapter = comando2a2.ExecuteScalar()
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
                Principale.ToolStripStatusLabel2.Text = "Rete On Line ON"
            Else
                ' A rejected login ends the sub here, so the menus stay as they were and
                ' ControlloDB is not called.
                MsgBox("Dati incorretti!" & Chr(13) & "Ricontrollare i dati e riprovare la connessione.", MsgBoxStyle.Exclamation)
                Principale.ToolStripStatusLabel2.Text = "Rete On Line OFF"
                Exit Sub
            End If
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
        Catch ex As Exception
            ' Any failure during validation or the local save logs the error, closes both
            ' connections and exits, so the menu items below are enabled only after a successful
            ' save.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filename, DateTime.Now.Day & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Exit Sub
        End Try
        ' The network-related menu items in Principale are enabled only once the login has been
        ' accepted and stored.
        Principale.CercaNellaReteToolStripMenuItem.Enabled = True
        Principale.SincronizzaReteToolStripMenuItem.Enabled = True
        Principale.InventarioCompletoToolStripMenuItem.Enabled = True
        Principale.AnagraficaNellaReteToolStripMenuItem.Enabled = True
        Principale.SincronizzaAnagraficaToolStripMenuItem.Enabled = True
        Principale.CarioPerRemotoToolStripMenuItem.Enabled = True
        MsgBox("Collegamento Avvenuto.")
        Principale.ToolStripStatusLabel2.Text = "Rete On Line ON"
        ' Starts the table preparation and the import; ControlloDB itself decides whether the
        ' worker actually runs.
        ControlloDB()
    End Sub
    ''' <summary>
    ''' Refreshes Connessione and StatoInternet; callers read Connessione right after calling this.
    ''' </summary>
    Private Sub ConnessioneInternet()
        Dim strDescr As Int32
        Connessione = InternetGetConnectedState(strDescr, 0)
        StatoInternet = strDescr
    End Sub
    ''' <summary>
    ''' Starts BackgroundWorker1 at most once per form instance, and only when Principale holds a
    ''' network ID, the worker is idle and internet access is reported. avvio is set before those
    ''' checks, so if any of them fails on the first call, later calls return at once and this
    ''' instance never starts the worker.
    ''' </summary>
    Private Sub ControlloDB()
        If avvio = 1 Then Exit Sub
        avvio = 1
        ' TrimEnd(" ") drops trailing spaces, so a box holding only spaces counts as having no
        ' network ID.
        If Principale.TextBoxROL.Text.TrimEnd(" ") <> "" Then
            If BackgroundWorker1.IsBusy <> True Then
                ConnessioneInternet()
                If Principale.TextBoxInternetCheck.Text = "1" And Connessione = True Then
                    BackgroundWorker1.RunWorkerAsync()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps the remote table NomeTabella + OL + IDRete in step with the local table NomeTabella,
    ''' for a remote layout made of a leading NomeLocale column followed by the local columns. It
    ''' probes the remote table first; if the probe or any later step in the Try throws, the Catch
    ''' treats the table as missing and creates it from the local column list. When the table
    ''' exists, it compares column counts and appends the local columns beyond the remote ones.
    ''' Column names and types come from loading the whole local table into a DataTable, so the cost
    ''' grows with the number of local rows.
    ''' </summary>
    Private Sub ProvaCreaROL(ByVal NomeTabella As String)
        Dim strcolonne As String = ""
        Dim statoconto As Int32 = 0
        Dim maxnum As Int32 = 0
        Dim maxnum2 As Int32 = 0
        Try
            Dim maxnumTot As Int32 = 0
            Dim maxnumTot2 As Int32 = 0
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            Dim strsql As Object
            ' The probe result is never read. The query fails when the remote table does not
            ' exist, or on any other remote error, and that sends control to the Catch that
            ' creates the table.
            strsql = "Select ID From " & NomeTabella & "OL" & IDRete
            Dim comando1 As New MySqlCommand(strsql, objConnection2)
            Dim DataReader1 As MySqlDataReader = comando1.ExecuteReader()
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim schemaTable As New System.Data.DataTable
            Dim schemaTable2 As New System.Data.DataTable
            strsql = "SELECT * FROM " & NomeTabella

            Dim command As New OleDbCommand(strsql, objConnection)
            Dim dataReader As System.Data.OleDb.OleDbDataReader = command.ExecuteReader()
            ' Loading the reader gives schemaTable the local table's columns; only that column
            ' collection is used afterwards.
            schemaTable.Load(dataReader)
            Dim searchColumn As Data.DataColumn
            For Each searchColumn In schemaTable.Columns
                maxnumTot = maxnumTot + 1
            Next
            ' VB array sizes are upper bounds: with 5 local columns, col and tyype get indices 0
            ' to 5, and the loop below fills 0 to 4.
            Dim col(maxnumTot) As String
            Dim tyype(maxnumTot) As String
            schemaTable.Load(dataReader)
            Dim Column As System.Data.DataColumn
            For Each Column In schemaTable.Columns
                col(maxnum) = Column.ColumnName
                ' DataType.Name is the .NET type name, such as String, Int32 or DateTime, which is
                ' later mapped to a MySQL type.
                tyype(maxnum) = Column.DataType.Name
                maxnum = maxnum + 1
            Next
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            strsql = "Select * From " & NomeTabella & "OL" & IDRete
            Dim comandoprova As New MySqlCommand(strsql, objConnection2)
            Dim DataReadercom As MySqlDataReader = comandoprova.ExecuteReader()
            schemaTable2.Load(DataReadercom)
            Dim searchColumn2 As Data.DataColumn
            ' The remote count includes the extra leading NomeLocale column.
            For Each searchColumn2 In schemaTable2.Columns
                maxnumTot2 = maxnumTot2 + 1
            Next
            Dim col2(maxnumTot2) As String
            Dim tyype2(maxnumTot2) As String
            schemaTable2.Load(DataReadercom)
            Dim Column2 As System.Data.DataColumn
            For Each Column2 In schemaTable2.Columns
                col2(maxnum2) = Column2.ColumnName
                tyype2(maxnum2) = Column2.DataType.Name
                maxnum2 = maxnum2 + 1
            Next
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            ' The remote table carries one extra column, so matching layouts give a remote count
            ' of local + 1 and nothing is altered. For example, 10 local columns and 11 remote
            ' ones exit here.
            If maxnum2 = maxnum + 1 Then
                Exit Sub
            End If
            ' Local columns at positions from (remote count - 1) onward are treated as new. For
            ' example, 12 local columns against 11 remote ones (10 shared plus NomeLocale) give a
            ' start index of 10, so col(10) and col(11) are added. This relies on new local
            ' columns coming last in the local order, because the remote names in col2 are not
            ' compared. If the remote table has more columns than local + 1, nothing is added.
            For numcampo = 0 To maxnumTot - 1
                If numcampo >= maxnumTot2 - 1 Then

                    If objConnection2.State = ConnectionState.Closed Then
                        objConnection2.Open()
                    End If
                    ' The type mapping turns String into Text, Int32 into Int and DateTime into
                    ' Date; any other .NET type name goes into the DDL unchanged.
                    strsql = "alter table " & NomeTabella & "OL" & IDRete & " add column " & col(numcampo) & " " & tyype(numcampo).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date")
                    Dim comandotab As New MySqlCommand(strsql, objConnection2)
                    Dim DataAdapterTab As MySqlDataAdapter = comandotab.ExecuteScalar()
                    If objConnection2.State = ConnectionState.Open Then
                        objConnection2.Close()
                    End If
                    If objConnection2.State = ConnectionState.Closed Then
                        objConnection2.Open()
                    End If
                    ' Each added column is then set to an empty string on every existing remote
                    ' row.
                    strsql = "UPDATE " & NomeTabella & "OL" & IDRete & " SET " & col(numcampo) & "=''"
                    Dim comandoAA As New MySqlCommand(strsql, objConnection2)
                    Dim DataAdapterAA As MySqlDataAdapter = comandoAA.ExecuteScalar()
                    If objConnection2.State = ConnectionState.Open Then
                        objConnection2.Close()
                    End If
                End If
            Next

            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            statoconto = 0
        Catch ex As Exception
            statoconto = 0
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim maxnumTot As Int32 = 0
            Dim strsql As Object = "SELECT * FROM " & NomeTabella
            Dim command As New OleDbCommand(strsql, objConnection)
            Dim dataReader As System.Data.OleDb.OleDbDataReader = command.ExecuteReader()
            Dim schemaTable As New System.Data.DataTable
            schemaTable.Load(dataReader)
            Dim searchColumn As Data.DataColumn
            For Each searchColumn In schemaTable.Columns
                maxnumTot = maxnumTot + 1
            Next
            ' ProgressBar1 is rescaled to this table's column count; the lines after the Try
            ' restore the 0 to 100 scale.
            Barra(Sub() ProgressBar1.Maximum = maxnumTot)
            Dim col(maxnumTot) As String
            Dim tyype(maxnumTot) As String
            schemaTable.Load(dataReader)
            Dim Column As System.Data.DataColumn
            For Each Column In schemaTable.Columns
                col(statoconto) = Column.ColumnName
                tyype(statoconto) = Column.DataType.Name
                statoconto = statoconto + 1
            Next
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            ' The new remote table starts with NomeLocale as Text(255), followed by every local
            ' column in local order.
            strsql = "create table " & NomeTabella & "OL" & IDRete & " (NomeLocale Text(255),"
            For i = 0 To maxnumTot - 1
                Barra(Sub() ProgressBar1.Value = ProgressBar1.Value + 1)
                strcolonne = ""
                ' A local column named exactly ID becomes the auto-increment primary key; no other
                ' column gets a key.
                If col(i) = "ID" Then
                    strcolonne = " Primary Key AUTO_INCREMENT"
                End If
                ' On this creation path only, a DiV column of DettaglioMontatura is renamed DiVOL;
                ' the column-adding path above uses the local name unchanged.
                If NomeTabella = "DettaglioMontatura" And col(i) = "DiV" Then
                    col(i) = "DiVOL"
                End If
                strsql = strsql & col(i) & " " & tyype(i).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") & strcolonne & ","
            Next
            strsql = strsql & ")"
            ' Every column ends with a comma, so the final ",)" is turned into ")". For example,
            ' ID (Int32) and Nome (String) for network 7 give create table Table20OL7 (NomeLocale
            ' Text(255),ID Int Primary Key AUTO_INCREMENT,Nome Text).
            strsql = strsql.Replace(",)", ")")
            Dim commandonew As New MySqlCommand(strsql, objConnection2)
            Dim DataAdapterTab As MySqlDataAdapter = commandonew.ExecuteScalar()
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try
        ' Fills the bar whichever path ran.
        Barra(Sub() ProgressBar1.Value = ProgressBar1.Maximum)
        ' Back to the percent scale DoWork reports on (the columns above may be fewer than 50).
        Barra(Sub() ProgressBar1.Maximum = 100)
    End Sub

    ''' <summary>
    ''' Sets a progress bar, or closes the form, from the worker on the form's thread, as
    ''' SincronizzaROL does.
    ''' </summary>
    Private Sub Barra(ByVal azione As MethodInvoker)
        SincronizzaROL.Barra(Me, azione)
    End Sub

    ''' <summary>
    ''' Runs on the worker thread, so every ProgressBar change and the final Close go through Barra.
    ''' Tables are processed in a fixed order with fixed percent marks: Table20 with one extra
    ''' remote column, the tables passed to ProvaCreaAOL with two, CaricoPerRemoto with none, and
    ''' finally the import of remote loads. An exception escaping any step ends DoWork there,
    ''' skipping the remaining steps and the Close at the end.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Barra(Sub() ProgressBar1.Maximum = 100)
        Barra(Sub() ProgressBar1.Value = 0)
        ' Table20 goes through ProvaCreaROL, whose remote layout adds only NomeLocale.
        ProvaCreaROL("Table20")
        Barra(Sub() ProgressBar1.Value = 10)
        ProvaCreaAOL("Anagrafica")
        ProvaCreaAOL("Scheda21Punti")

        Barra(Sub() ProgressBar1.Value = 20)
        ProvaCreaAOL("ProvaLAC1")
        ProvaCreaAOL("ProvaLAC2")
        ProvaCreaAOL("ProvaLAC3")
        ProvaCreaAOL("ProvaLAC4")
        ProvaCreaAOL("ProvaLAC5")
        ProvaCreaAOL("ProvaLAC6")

        Barra(Sub() ProgressBar1.Value = 30)
        ProvaCreaAOL("LentineScheda")


        Barra(Sub() ProgressBar1.Value = 35)
        ProvaCreaAOL("Visite")


        Barra(Sub() ProgressBar1.Value = 40)
        ProvaCreaAOL("Occhiali")
        ProvaCreaAOL("Montature")


        Barra(Sub() ProgressBar1.Value = 50)
        ProvaCreaAOL("LentiOcchialiDX")
        ProvaCreaAOL("LentiOcchialiSX")


        Barra(Sub() ProgressBar1.Value = 60)
        ProvaCreaAOL("DettaglioMontatura")


        Barra(Sub() ProgressBar1.Value = 70)
        ProvaCreaAOL("DettaglioLenteDX")
        ProvaCreaAOL("DettaglioLenteSX")


        Barra(Sub() ProgressBar1.Value = 80)
        ProvaCreaAOL("Privacy")


        Barra(Sub() ProgressBar1.Value = 85)
        ProvaCreaAOL("TessereFidelity")


        Barra(Sub() ProgressBar1.Value = 90)
        ' The remote CaricoPerRemoto table must exist before SincronizzaCaricoPerRemoto reads from
        ' it.
        ProvaCreaCaricoOL("CaricoPerRemoto")

        Barra(Sub() ProgressBar1.Value = 100)
        ' The import runs only after every remote table has been checked or created.
        SincronizzaCaricoPerRemoto()
        ' The form is closed through Barra once the import finishes.
        Barra(AddressOf Me.Close)
    End Sub
    ''' <summary>
    ''' Same check-then-create routine as ProvaCreaROL, for a remote layout with two leading extra
    ''' columns, NomeLocale and IDLocale. Unlike ProvaCreaROL, its creation path does not move
    ''' ProgressBar1.
    ''' </summary>
    Private Sub ProvaCreaAOL(ByVal NomeTabella As String)
        Dim strcolonne As String = ""
        Dim statoconto As Int32 = 0
        Dim maxnum As Int32 = 0
        Dim maxnum2 As Int32 = 0
        Try
            Dim maxnumTot As Int32 = 0
            Dim maxnumTot2 As Int32 = 0
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            Dim strsql As Object
            strsql = "Select ID From " & NomeTabella & "OL" & IDRete
            Dim comando1 As New MySqlCommand(strsql, objConnection2)
            Dim DataReader1 As MySqlDataReader = comando1.ExecuteReader()
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim schemaTable As New System.Data.DataTable
            Dim schemaTable2 As New System.Data.DataTable
            strsql = "SELECT * FROM " & NomeTabella

            Dim command As New OleDbCommand(strsql, objConnection)
            Dim dataReader As System.Data.OleDb.OleDbDataReader = command.ExecuteReader()
            schemaTable.Load(dataReader)
            Dim searchColumn As Data.DataColumn
            For Each searchColumn In schemaTable.Columns
                maxnumTot = maxnumTot + 1
            Next
            Dim col(maxnumTot) As String
            Dim tyype(maxnumTot) As String
            schemaTable.Load(dataReader)
            Dim Column As System.Data.DataColumn
            For Each Column In schemaTable.Columns
                col(maxnum) = Column.ColumnName
                tyype(maxnum) = Column.DataType.Name
                maxnum = maxnum + 1
            Next
            ' The remote schema query runs on the connection that was reopened before the local
            ' read.
            strsql = "Select * From " & NomeTabella & "OL" & IDRete
            Dim comandoprova As New MySqlCommand(strsql, objConnection2)
            Dim DataReadercom As MySqlDataReader = comandoprova.ExecuteReader()
            schemaTable2.Load(DataReadercom)
            Dim searchColumn2 As Data.DataColumn
            For Each searchColumn2 In schemaTable2.Columns
                maxnumTot2 = maxnumTot2 + 1
            Next
            Dim col2(maxnumTot2) As String
            Dim tyype2(maxnumTot2) As String
            schemaTable2.Load(DataReadercom)
            Dim Column2 As System.Data.DataColumn
            For Each Column2 In schemaTable2.Columns
                col2(maxnum2) = Column2.ColumnName
                tyype2(maxnum2) = Column2.DataType.Name
                maxnum2 = maxnum2 + 1
            Next
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            ' Matching layouts give a remote count of local + 2. For example, 20 local columns and
            ' 22 remote ones exit here.
            If maxnum2 = maxnum + 2 Then
                Exit Sub
            End If
            For numcampo = 0 To maxnumTot - 1
                ' For example, 21 local columns against 22 remote ones (20 shared plus 2 extra)
                ' give a start index of 20, so only col(20) is added.
                If numcampo >= maxnumTot2 - 2 Then

                    If objConnection2.State = ConnectionState.Closed Then
                        objConnection2.Open()
                    End If
                    strsql = "alter table " & NomeTabella & "OL" & IDRete & " add column " & col(numcampo) & " " & tyype(numcampo).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date")
                    Dim comandotab As New MySqlCommand(strsql, objConnection2)
                    Dim DataAdapterTab As MySqlDataAdapter = comandotab.ExecuteScalar()
                    If objConnection2.State = ConnectionState.Open Then
                        objConnection2.Close()
                    End If
                    If objConnection2.State = ConnectionState.Closed Then
                        objConnection2.Open()
                    End If
                    strsql = "UPDATE " & NomeTabella & "OL" & IDRete & " SET " & col(numcampo) & "=''"
                    Dim comandoAA As New MySqlCommand(strsql, objConnection2)
                    Dim DataAdapterAA As MySqlDataAdapter = comandoAA.ExecuteScalar()
                    If objConnection2.State = ConnectionState.Open Then
                        objConnection2.Close()
                    End If
                End If
            Next

            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            statoconto = 0
        Catch ex As Exception
            statoconto = 0
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim maxnumTot As Int32 = 0
            Dim strsql As Object = "SELECT * FROM " & NomeTabella
            Dim command As New OleDbCommand(strsql, objConnection)
            Dim dataReader As System.Data.OleDb.OleDbDataReader = command.ExecuteReader()
            Dim schemaTable As New System.Data.DataTable
            schemaTable.Load(dataReader)
            Dim searchColumn As Data.DataColumn
            For Each searchColumn In schemaTable.Columns
                maxnumTot = maxnumTot + 1
            Next
            Dim col(maxnumTot) As String
            Dim tyype(maxnumTot) As String
            schemaTable.Load(dataReader)
            Dim Column As System.Data.DataColumn
            For Each Column In schemaTable.Columns
                col(statoconto) = Column.ColumnName
                tyype(statoconto) = Column.DataType.Name
                statoconto = statoconto + 1
            Next
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If

            ' IDLocale is declared int with no default; the remaining columns follow the local
            ' ones, with the same ID key and DiV renaming rules as ProvaCreaROL.
            strsql = "create table " & NomeTabella & "OL" & IDRete & " (NomeLocale Text(255),IDLocale int,"
            For i = 0 To maxnumTot - 1
                strcolonne = ""
                If col(i) = "ID" Then
                    strcolonne = " Primary Key AUTO_INCREMENT"
                End If
                If NomeTabella = "DettaglioMontatura" And col(i) = "DiV" Then
                    col(i) = "DiVOL"
                End If
                strsql = strsql & col(i) & " " & tyype(i).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") & strcolonne & ","
            Next
            strsql = strsql & ")"
            strsql = strsql.Replace(",)", ")")
            Dim commandonew As New MySqlCommand(strsql, objConnection2)
            Dim DataAdapterTab As MySqlDataAdapter = commandonew.ExecuteScalar()
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Imports the remote loads addressed to this local name into the local database, one remote
    ''' row at a time. It selects rows of CaricoPerRemotoOL + IDRete whose Destinazione equals
    ''' NomeLocale, with DownloadOL '0' and Conferma '1'. For each row it upserts Merce, queues a
    ''' barcode record, upserts Materiale, inserts a CARICO movement, upserts Table20, and finally
    ''' sets DownloadOL to '1' remotely, so a row is not selected again once it has been imported.
    ''' There is no Try here: a failure stops the import at that row, and earlier rows stay marked.
    ''' </summary>
    Private Sub SincronizzaCaricoPerRemoto()
        Barra(Sub() ProgressBar2.Minimum = 0)
        Barra(Sub() ProgressBar2.Maximum = 100)
        Barra(Sub() ProgressBar2.Value = 0)
        ' A second MySQL connection is needed for the per-row UPDATE, because DataReader1 keeps
        ' objConnection2 busy for the whole loop and a MySQL connection serves one open reader at
        ' a time.
        Dim objConnection20Remoto As New MySqlConnection(StringaRete)
        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If
        Dim strsql As Object
        strsql = "SELECT Count(*) FROM CaricoPerRemotoOL" & IDRete & " WHERE Destinazione=@Destinazione AND DownloadOL='0' AND Conferma='1'"
        Dim Comando As New MySqlCommand(strsql, objConnection2)
        Comando.Parameters.AddWithValue("@Destinazione", NomeLocale)
        Dim DataReader As MySqlDataReader = Comando.ExecuteReader()
        DataReader.Read()
        ' The count sets ProgressBar2's maximum and bounds the loop below.
        Dim num As Int32 = DataReader.Item(0)
        DataReader.Close()
        If num > 0 Then
            Barra(Sub() ProgressBar2.Maximum = num)
            strsql = "SELECT * FROM CaricoPerRemotoOL" & IDRete & " WHERE Destinazione=@Destinazione AND DownloadOL='0' AND Conferma='1'"
            Dim comandoLista As New MySqlCommand(strsql, objConnection2)
            comandoLista.Parameters.AddWithValue("@Destinazione", NomeLocale)
            Dim DataReader1 As MySqlDataReader = comandoLista.ExecuteReader()
            ' The loop runs the counted number of times rather than until Read returns False.
            For cc = 0 To num - 1
                DataReader1.Read()
                Barra(Sub() ProgressBar2.Value = ProgressBar2.Value + 1)
                Dim column(3) As String
                column(0) = ""
                column(1) = ""
                column(2) = ""
                column(3) = ""
                ' Splits column 13 into up to four 250-character chunks for Nota1-4 and Note1-4. A
                ' full chunk is taken while more than 250 characters remain from its start;
                ' otherwise the remainder is taken and the loop stops. For example, 600 characters
                ' give 0-249, 250-499 and a last chunk of 100, leaving column(3) empty; exactly
                ' 250 give one chunk; beyond 1000 characters only the first 1000 are kept. Quotes
                ' are doubled after cutting, so an escaped chunk can exceed 250 characters.
                For i = 0 To 3
                    If DataReader1.Item(13).ToString.Length - 250 * i > 250 Then
                        column(i) = DataReader1.Item(13).ToString.Substring(250 * i, 250).Replace("'", "''")
                    Else
                        column(i) = DataReader1.Item(13).ToString.Substring(250 * i, DataReader1.Item(13).ToString.Length - 250 * i).Replace("'", "''")
                        Exit For
                    End If
                Next
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                ' A Merce row matches on barcode (column 1) or internal code (column 2), and each
                ' test counts only when the stored value is non-empty.
                strsql = "SELECT Count(*) FROM Merce WHERE (CODBAR='" & DataReader1.Item(1).ToString.Replace("'", "''") & "' AND CODBAR<>'') OR (CODINT='" & DataReader1.Item(2).ToString.Replace("'", "''") & "' AND CODINT<>'')"
                Dim comandoProva As New OleDbCommand(strsql, objConnection)
                Dim DataReaderProva As OleDbDataReader = comandoProva.ExecuteReader()
                DataReaderProva.Read()
                Dim num2 As Int32 = DataReaderProva.Item(0)
                DataReaderProva.Close()
                ' With no match a new Merce row is inserted; FornitoreID is always written as 0.
                If num2 = 0 Then
                    strsql = "INSERT INTO Merce (CODBAR,CODINT,Campo1,Campo2,Campo3,Campo4,Campo5,Campo6,Campo7,Campo8,Campo9," & _
                             "Campo10,Nota1,Nota2,Nota3,Nota4,FornitoreNome,FornitoreID,MarchioCE)" & _
                             " VALUES " & _
                             "('" & DataReader1.Item(1).ToString.Replace("'", "''") & "','" & DataReader1.Item(2).ToString.Replace("'", "''") & "','" & DataReader1.Item(3).ToString.Replace("'", "''") & "','" & DataReader1.Item(4).ToString.Replace("'", "''") & "','" & DataReader1.Item(5).ToString.Replace("'", "''") & "','" & DataReader1.Item(6).ToString.Replace("'", "''") & "','" & DataReader1.Item(7).ToString.Replace("'", "''") & "','" & DataReader1.Item(8).ToString.Replace("'", "''") & "','" & DataReader1.Item(9).ToString.Replace("'", "''") & "','" & DataReader1.Item(10).ToString.Replace("'", "''") & "','" & DataReader1.Item(11).ToString.Replace("'", "''") & "','" & DataReader1.Item(12).ToString.Replace("'", "''") & "','" & column(0) & "','" & column(1) & "','" & column(2) & "','" & column(3) & "','" & DataReader1.Item(14).ToString.Replace("'", "''") & "',0,'" & DataReader1.Item(15).ToString.Replace("'", "''") & "')"
                    Dim comandoAgg As New OleDbCommand(strsql, objConnection)
                    Dim comandoAgg2 As OleDbDataAdapter = comandoAgg.ExecuteScalar()
                Else
                    ' Otherwise the matching rows are overwritten with the remote values.
                    strsql = "UPDATE Merce SET CODBAR='" & DataReader1.Item(1).ToString.Replace("'", "''") & "',CODINT='" & DataReader1.Item(2).ToString.Replace("'", "''") & "',Campo1='" & DataReader1.Item(3).ToString.Replace("'", "''") & "',Campo2='" & DataReader1.Item(4).ToString.Replace("'", "''") & "',Campo3='" & DataReader1.Item(5).ToString.Replace("'", "''") & "',Campo4='" & DataReader1.Item(6).ToString.Replace("'", "''") & "',Campo5='" & DataReader1.Item(7).ToString.Replace("'", "''") & "',Campo6='" & DataReader1.Item(8).ToString.Replace("'", "''") & "',Campo7='" & DataReader1.Item(9).ToString.Replace("'", "''") & "',Campo8='" & DataReader1.Item(10).ToString.Replace("'", "''") & "',Campo9='" & DataReader1.Item(11).ToString.Replace("'", "''") & "',Campo10='" & DataReader1.Item(12).ToString.Replace("'", "''") & "',Nota1='" & column(0) & "',Nota2='" & column(1) & "',Nota3='" & column(2) & "',Nota4='" & column(3) & "',FornitoreNome='" & DataReader1.Item(14).ToString.Replace("'", "''") & "',FornitoreID=0,MarchioCE='" & DataReader1.Item(15).ToString.Replace("'", "''") & "' WHERE CODBAR='" & DataReader1.Item(1).ToString.Replace("'", "''") & "' OR (CODINT='" & DataReader1.Item(2).ToString.Replace("'", "''") & "' AND CODINT<>'')"
                    Dim comandoAgg As New OleDbCommand(strsql, objConnection)
                    Dim comandoAgg2 As OleDbDataAdapter = comandoAgg.ExecuteScalar()
                End If
                ' Reads back the ID of the first matching Merce row, which links the Materiale,
                ' Movimenti and Table20 writes below.
                strsql = "SELECT ID FROM Merce WHERE (CODBAR='" & DataReader1.Item(1).ToString.Replace("'", "''") & "' AND CODBAR<>'') OR (CODINT='" & DataReader1.Item(2).ToString.Replace("'", "''") & "' AND CODINT<>'')"
                Dim comandoProva1 As New OleDbCommand(strsql, objConnection)
                Dim DataReaderProva1 As OleDbDataReader = comandoProva1.ExecuteReader()
                DataReaderProva1.Read()
                Dim idmerce As Int32 = DataReaderProva1.Item(0)
                DataReaderProva1.Close()

                'È stato richiesto di legare alla modello anche il colore, il prezzo e la linea'
                strsql = "INSERT INTO TabCodaCaricoCodBar (CODBAR,Modello,Colore,Prezzo,Linea)" & _
                         " VALUES " & _
                         "('" & DataReader1.Item(1).ToString.Replace("'", "''") & "','" & DataReader1.Item(3).ToString.Replace("'", "''") & "','" & DataReader1.Item(11).ToString.Replace("'", "''") & "','" & DataReader1.Item(9).ToString.Replace("'", "''") & "','" & DataReader1.Item(7).ToString.Replace("'", "''") & "')"
                Dim comandoAgg_ As New OleDbCommand(strsql, objConnection)
                Dim comandoAgg2_ As OleDbDataAdapter = comandoAgg_.ExecuteScalar()


                ' Materiale is updated when any row references idmerce and inserted otherwise.
                ' Sale and purchase prices come from columns 9 and 4, and the VAT from column 31.
                strsql = "SELECT count(*) FROM Materiale  WHERE Merce=" & idmerce
                Dim comandoProva4 As New OleDbCommand(strsql, objConnection)
                Dim DataReaderProva4 As OleDbDataReader = comandoProva4.ExecuteReader()
                DataReaderProva4.Read()
                If DataReaderProva4.Item(0) > 0 Then
                    strsql = "UPDATE Materiale SET Nome='" & DataReader1.Item(3).ToString.Replace("'", "''") & "',CodInterno='" & DataReader1.Item(2).ToString.Replace("'", "''") & "',PrezzoV='" & DataReader1.Item(9).ToString.Replace("'", "''") & "',PrezzoA='" & DataReader1.Item(4).ToString.Replace("'", "''") & "',CodEsterno='" & DataReader1.Item(8).ToString.Replace("'", "''") & "',IVAConsigliata='" & DataReader1.Item(31).ToString.Replace("'", "''") & "' WHERE Merce=" & idmerce
                    Dim comandoAgg4 As New OleDbCommand(strsql, objConnection)
                    Dim comandoAgg24 As OleDbDataAdapter = comandoAgg4.ExecuteScalar()
                Else
                    strsql = "INSERT INTO Materiale (Nome,CodInterno,PrezzoV,PrezzoA,CodEsterno,Merce,IVAConsigliata) VALUES ('" & DataReader1.Item(3).ToString.Replace("'", "''") & "','" & DataReader1.Item(2).ToString.Replace("'", "''") & "','" & DataReader1.Item(9).ToString.Replace("'", "''") & "','" & DataReader1.Item(4).ToString.Replace("'", "''") & "','" & DataReader1.Item(8).ToString.Replace("'", "''") & "'," & idmerce & ",'" & DataReader1.Item(31).ToString.Replace("'", "''") & "')"
                    Dim comandoAgg4 As New OleDbCommand(strsql, objConnection)
                    Dim comandoAgg24 As OleDbDataAdapter = comandoAgg4.ExecuteScalar()
                End If

                ' The movement date is today unless column 26 is "1", in which case column 27
                ' supplies it.
                Dim dataaperturaX As Date = Date.Today.Date

                If DataReader1.Item(26).ToString = "1" Then
                    dataaperturaX = DataReader1.Item(27)
                End If
                ' The date is written as day/month/year without padding and the quantity comes
                ' from column 30; both warehouse fields are '1'.
                strsql = "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES ('" & idmerce & "','" & dataaperturaX.Day & "/" & dataaperturaX.Month & "/" & dataaperturaX.Year & "','CARICO','" & DataReader1.Item(30).ToString.Replace("'", "''") & "','1','1')"
                Dim comandomov As New OleDbCommand(strsql, objConnection)
                Dim comandomov2 As OleDbDataAdapter = comandomov.ExecuteScalar()

                ' Table20 is matched first on CampoA1 against the barcode, then on CampoA2 against
                ' the internal code, only among rows with CampoN2=1; with neither match a new row
                ' is inserted.
                strsql = "SELECT Count(*) FROM Table20 WHERE CampoA1='" & DataReader1.Item(1).ToString.Replace("'", "''") & "' AND CampoN2=1"
                Dim Comando3 As New OleDbCommand(strsql, objConnection)
                Dim DataReader3 As OleDbDataReader = Comando3.ExecuteReader()
                DataReader3.Read()
                Dim num3 As Int32 = DataReader3.Item(0)
                DataReader3.Close()
                If num3 > 0 Then
                    strsql = "UPDATE Table20 SET CODICE='" & idmerce & "',"
                    strsql = strsql & "CampoA1='" & DataReader1.Item(1).ToString.Replace("'", "''") & "',CampoA2='" & DataReader1.Item(2).ToString.Replace("'", "''") & "',"
                    strsql = strsql & "CampoA3='" & DataReader1.Item(3).ToString.Replace("'", "''") & "',CampoA4='" & DataReader1.Item(5).ToString.Replace("'", "''") & "',"
                    strsql = strsql & "CampoA5='" & DataReader1.Item(6).ToString.Replace("'", "''") & "',CampoA6='" & DataReader1.Item(7).ToString.Replace("'", "''") & "',"
                    strsql = strsql & "CampoA7='" & DataReader1.Item(8).ToString.Replace("'", "''") & "',CampoA8='" & DataReader1.Item(10).ToString.Replace("'", "''") & "',"
                    strsql = strsql & "CampoA9='" & DataReader1.Item(11).ToString.Replace("'", "''") & "',CampoA10='" & DataReader1.Item(12).ToString.Replace("'", "''") & "',"
                    strsql = strsql & "CampoA11='" & DataReader1.Item(14).ToString.Replace("'", "''") & "',"
                    strsql = strsql & "CampoV1='" & DataReader1.Item(4).ToString.Replace("'", "''") & "',CampoV2='" & DataReader1.Item(9).ToString.Replace("'", "''") & "',"
                    ' CampoN1 becomes the quantity returned by RicavaT20CampoN1 plus column 30;
                    ' the late-bound sum and the *1 make the result numeric. For example, a stored
                    ' 3 and a column 30 of 5 give 8. The lookup reads Table20 by CODBAR, not by
                    ' the CampoA1 used to pick this row.
                    strsql = strsql & "Note1='" & column(0) & "',Note2='" & column(1) & "',Note3='" & column(2) & "',Note4='" & column(3) & "',CampoN1='" & (RicavaT20CampoN1(DataReader1.Item(1).ToString) + DataReader1.Item(30)) * 1 & "',CampoN2=1"
                    strsql = strsql & " WHERE CampoA1='" & DataReader1.Item(1).ToString.Replace("'", "''") & "' AND CampoN2=1"
                    Dim comandoAgg41 As New OleDbCommand(strsql, objConnection)
                    Dim comandoAgg24x1 As OleDbDataAdapter = comandoAgg41.ExecuteScalar()
                Else
                    strsql = "SELECT Count(*) FROM Table20 WHERE CampoA2='" & DataReader1.Item(2).ToString.Replace("'", "''") & "' AND CampoN2=1"
                    Dim Comando3p As New OleDbCommand(strsql, objConnection)
                    Dim DataReader3p As OleDbDataReader = Comando3p.ExecuteReader()
                    DataReader3p.Read()
                    Dim num3p As Int32 = DataReader3p.Item(0)
                    DataReader3p.Close()
                    If num3p > 0 Then
                        strsql = "UPDATE Table20 SET CODICE='" & idmerce & "',"
                        strsql = strsql & "CampoA1='" & DataReader1.Item(1).ToString.Replace("'", "''") & "',CampoA2='" & DataReader1.Item(2).ToString.Replace("'", "''") & "',"
                        strsql = strsql & "CampoA3='" & DataReader1.Item(3).ToString.Replace("'", "''") & "',CampoA4='" & DataReader1.Item(5).ToString.Replace("'", "''") & "',"
                        strsql = strsql & "CampoA5='" & DataReader1.Item(6).ToString.Replace("'", "''") & "',CampoA6='" & DataReader1.Item(7).ToString.Replace("'", "''") & "',"
                        strsql = strsql & "CampoA7='" & DataReader1.Item(8).ToString.Replace("'", "''") & "',CampoA8='" & DataReader1.Item(10).ToString.Replace("'", "''") & "',"
                        strsql = strsql & "CampoA9='" & DataReader1.Item(11).ToString.Replace("'", "''") & "',CampoA10='" & DataReader1.Item(12).ToString.Replace("'", "''") & "',"
                        strsql = strsql & "CampoA11='" & DataReader1.Item(14).ToString.Replace("'", "''") & "',"
                        strsql = strsql & "CampoV1='" & DataReader1.Item(4).ToString.Replace("'", "''") & "',CampoV2='" & DataReader1.Item(9).ToString.Replace("'", "''") & "',"
                        strsql = strsql & "Note1='" & column(0) & "',Note2='" & column(1) & "',Note3='" & column(2) & "',Note4='" & column(3) & "',CampoN1='" & (RicavaT20CampoN1(DataReader1.Item(1).ToString) + DataReader1.Item(30)) * 1 & "',CampoN2=1"
                        strsql = strsql & " WHERE CampoA2='" & DataReader1.Item(2).ToString.Replace("'", "''") & "' AND CampoN2=1"
                        Dim comandoAgg41 As New OleDbCommand(strsql, objConnection)
                        Dim comandoAgg24x1 As OleDbDataAdapter = comandoAgg41.ExecuteScalar()
                    Else
                        ' Insert case, using the same CampoN1 rule and CampoN2 fixed at 1.
                        strsql = "INSERT INTO Table20 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,CampoA6,"
                        strsql = strsql & "CampoA7,CampoA8,CampoA9,CampoA10,CampoA11,"
                        strsql = strsql & "CampoV1,CampoV2,"
                        strsql = strsql & "Note1,Note2,Note3,Note4,CampoN1,CampoN2) VALUES ("
                        strsql = strsql & "'" & idmerce & "','" & DataReader1.Item(1).ToString.Replace("'", "''") & "','" & DataReader1.Item(2).ToString.Replace("'", "''") & "','" & DataReader1.Item(3).ToString.Replace("'", "''") & "','" & DataReader1.Item(5).ToString.Replace("'", "''") & "','" & DataReader1.Item(6).ToString.Replace("'", "''") & "','" & DataReader1.Item(7).ToString.Replace("'", "''") & "','" & DataReader1.Item(8).ToString.Replace("'", "''") & "','" & DataReader1.Item(10).ToString.Replace("'", "''") & "','" & DataReader1.Item(11).ToString.Replace("'", "''") & "','" & DataReader1.Item(12).ToString.Replace("'", "''") & "','" & DataReader1.Item(14).ToString.Replace("'", "''") & "',"
                        strsql = strsql & "'" & DataReader1.Item(4).ToString.Replace("'", "''") & "','" & DataReader1.Item(9).ToString.Replace("'", "''") & "',"
                        strsql = strsql & "'" & column(0) & "','" & column(1) & "','" & column(2) & "','" & column(3) & "','" & (RicavaT20CampoN1(DataReader1.Item(1).ToString) + DataReader1.Item(30)) * 1 & "',1"
                        strsql = strsql & ")"
                        Dim comandoAgg41 As New OleDbCommand(strsql, objConnection)
                        Dim comandoAgg24x1 As OleDbDataAdapter = comandoAgg41.ExecuteScalar()
                    End If
                End If


                ' The local connection, possibly left open by RicavaT20CampoN1, is closed once per
                ' row.
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
                If objConnection20Remoto.State = ConnectionState.Closed Then
                    objConnection20Remoto.Open()
                End If
                ' Marks this remote row as downloaded and synchronised with today's date, keyed by
                ' its ID in column 0; after this it no longer passes the DownloadOL='0' filter.
                strsql = "UPDATE CaricoPerRemotoOL" & IDRete & " SET DownloadOL='1',DataDownload='" & DataFormatoMySql(Date.Today.Date) & "',Sincronizzazione=1,DataSincronizzazione='" & DataFormatoMySql(Date.Today.Date) & "' WHERE ID=" & DataReader1.Item(0)
                Dim ComandoUP As New MySqlCommand(strsql, objConnection20Remoto)
                Dim DataReaderUP As MySqlDataAdapter = ComandoUP.ExecuteScalar()
                If objConnection20Remoto.State = ConnectionState.Open Then
                    objConnection20Remoto.Close()
                End If
            Next
            ' The reader is closed only after all counted rows have been processed.
            DataReader1.Close()
        Else
            ' With nothing to import, the bar is shown as complete.
            Barra(Sub() ProgressBar2.Value = 100)
        End If
    End Sub
    ''' <summary>
    ''' Formats a date as year-month-day 00:00:00 without zero padding and drops the time, so month
    ''' 3 and day 5 give &lt;year&gt;-3-5 00:00:00. The first assignment, built from today, is
    ''' replaced by the second and does not affect the result.
    ''' </summary>
    Public Function DataFormatoMySql(ByVal DataIn As Date)
        Dim DataStr As String
        DataStr = Date.Today.Year & "-" & Date.Today.Month & "-" & Date.Today.Day & " 00:00:00"
        DataStr = DataIn.Year & "-" & DataIn.Month & "-" & DataIn.Day & " 00:00:00"
        Return DataStr
    End Function
    ''' <summary>
    ''' Returns the CampoN1 of the first Table20 row whose CODBAR equals codbar, as an Int32. It
    ''' returns 0 when there is no such row, when the value is empty or not numeric, or when the
    ''' query fails. It opens the shared local connection if needed and leaves it open for the
    ''' caller to close.
    ''' </summary>
    Public Function RicavaT20CampoN1(ByVal codbar As Object) As Object
        Dim val1 As Int32 = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim comando32 As OleDbCommand
            Dim DataReader32 As OleDbDataReader
            comando32 = New OleDbCommand("SELECT CampoN1 FROM Table20 WHERE CODBAR='" & Convert.ToString(codbar).Replace("'", "''") & "'", objConnection)
            DataReader32 = comando32.ExecuteReader()
            DataReader32.Read()
            ' ToString followed by an implicit conversion to Int32: "12" gives 12, while the empty
            ' text from a null value throws and ends up as 0.
            val1 = DataReader32.Item(0).ToString
            DataReader32.Close()
        Catch ex As Exception
            val1 = 0
        End Try
        Return val1
    End Function
    ''' <summary>
    ''' Same check-then-create routine for a remote table whose columns mirror the local table
    ''' exactly, with no extra leading columns. Equal counts mean no change; otherwise local columns
    ''' from the remote count onward are appended, so 30 local and 28 remote columns add col(28) and
    ''' col(29).
    ''' </summary>
    Private Sub ProvaCreaCaricoOL(ByVal NomeTabella As String)
        Dim strcolonne As String = ""
        Dim statoconto As Int32 = 0
        Dim maxnum As Int32 = 0
        Dim maxnum2 As Int32 = 0
        Try
            Dim maxnumTot As Int32 = 0
            Dim maxnumTot2 As Int32 = 0
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            Dim strsql As Object
            strsql = "Select ID From " & NomeTabella & "OL" & IDRete
            Dim comando1 As New MySqlCommand(strsql, objConnection2)
            Dim DataReader1 As MySqlDataReader = comando1.ExecuteReader()
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim schemaTable As New System.Data.DataTable
            Dim schemaTable2 As New System.Data.DataTable
            strsql = "SELECT * FROM " & NomeTabella

            Dim command As New OleDbCommand(strsql, objConnection)
            Dim dataReader As System.Data.OleDb.OleDbDataReader = command.ExecuteReader()
            schemaTable.Load(dataReader)
            Dim searchColumn As Data.DataColumn
            For Each searchColumn In schemaTable.Columns
                maxnumTot = maxnumTot + 1
            Next
            Dim col(maxnumTot) As String
            Dim tyype(maxnumTot) As String
            schemaTable.Load(dataReader)
            Dim Column As System.Data.DataColumn
            For Each Column In schemaTable.Columns
                col(maxnum) = Column.ColumnName
                tyype(maxnum) = Column.DataType.Name
                maxnum = maxnum + 1
            Next
            strsql = "Select * From " & NomeTabella & "OL" & IDRete
            Dim comandoprova As New MySqlCommand(strsql, objConnection2)
            Dim DataReadercom As MySqlDataReader = comandoprova.ExecuteReader()
            schemaTable2.Load(DataReadercom)
            Dim searchColumn2 As Data.DataColumn
            For Each searchColumn2 In schemaTable2.Columns
                maxnumTot2 = maxnumTot2 + 1
            Next
            Dim col2(maxnumTot2) As String
            Dim tyype2(maxnumTot2) As String
            schemaTable2.Load(DataReadercom)
            Dim Column2 As System.Data.DataColumn
            For Each Column2 In schemaTable2.Columns
                col2(maxnum2) = Column2.ColumnName
                tyype2(maxnum2) = Column2.DataType.Name
                maxnum2 = maxnum2 + 1
            Next
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            If maxnum2 = maxnum Then
                Exit Sub
            End If
            For numcampo = 0 To maxnumTot - 1
                If numcampo >= maxnumTot2 Then

                    If objConnection2.State = ConnectionState.Closed Then
                        objConnection2.Open()
                    End If
                    strsql = "alter table " & NomeTabella & "OL" & IDRete & " add column " & col(numcampo) & " " & tyype(numcampo).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date")
                    Dim comandotab As New MySqlCommand(strsql, objConnection2)
                    Dim DataAdapterTab As MySqlDataAdapter = comandotab.ExecuteScalar()
                    If objConnection2.State = ConnectionState.Open Then
                        objConnection2.Close()
                    End If
                    If objConnection2.State = ConnectionState.Closed Then
                        objConnection2.Open()
                    End If
                    strsql = "UPDATE " & NomeTabella & "OL" & IDRete & " SET " & col(numcampo) & "=''"
                    Dim comandoAA As New MySqlCommand(strsql, objConnection2)
                    Dim DataAdapterAA As MySqlDataAdapter = comandoAA.ExecuteScalar()
                    If objConnection2.State = ConnectionState.Open Then
                        objConnection2.Close()
                    End If
                End If
            Next

            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            statoconto = 0
        Catch ex As Exception
            statoconto = 0
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim maxnumTot As Int32 = 0
            Dim strsql As Object = "SELECT * FROM " & NomeTabella
            Dim command As New OleDbCommand(strsql, objConnection)
            Dim dataReader As System.Data.OleDb.OleDbDataReader = command.ExecuteReader()
            Dim schemaTable As New System.Data.DataTable
            schemaTable.Load(dataReader)
            Dim searchColumn As Data.DataColumn
            For Each searchColumn In schemaTable.Columns
                maxnumTot = maxnumTot + 1
            Next
            Dim col(maxnumTot) As String
            Dim tyype(maxnumTot) As String
            schemaTable.Load(dataReader)
            Dim Column As System.Data.DataColumn
            For Each Column In schemaTable.Columns
                col(statoconto) = Column.ColumnName
                tyype(statoconto) = Column.DataType.Name
                statoconto = statoconto + 1
            Next
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            ' The created table holds only the local columns, with ID as the auto-increment
            ' primary key and no DiV renaming.
            strsql = "create table " & NomeTabella & "OL" & IDRete & " ("
            For i = 0 To maxnumTot - 1
                strcolonne = ""
                If col(i) = "ID" Then
                    strcolonne = " Primary Key AUTO_INCREMENT"
                End If
                strsql = strsql & col(i) & " " & tyype(i).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") & strcolonne & ","
            Next
            strsql = strsql & ")"
            strsql = strsql.Replace(",)", ")")
            Dim commandonew As New MySqlCommand(strsql, objConnection2)
            Dim DataAdapterTab As MySqlDataAdapter = commandonew.ExecuteScalar()
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try
    End Sub
End Class
