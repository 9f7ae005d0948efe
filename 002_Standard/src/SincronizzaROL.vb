' Copies stock data from a local Jet database into MySQL tables whose names end in IDRete, tagging
' uploaded rows with NomeLocale so that deletes and inserts touch only rows carrying that value.
' Button1_Click leads through sincronizza to BackgroundWorker1. Its DoWork clears and refills the
' TAB summary table, makes sure the Table20 and CaricoPerRemoto mirror tables exist with the local
' columns, then copies every Table20 row. SincronizzaOL runs a narrower job on BackgroundWorker2
' that replaces only the mirror rows of one barcode. Both connections are fields shared by every
' method: each method opens them when they are closed and closes them when it is done. Progress
' bars are set from the workers through Barra.
Imports System.IO.Compression
Imports System.Data.OleDb
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Security.Permissions
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.Threading

Public Class SincronizzaROL
    ''' <summary>
    ''' The Jet file path, like every other value read from Principale in these field initializers,
    ''' is read once when this form is created, so later edits to those text boxes do not reach this
    ''' instance.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' With Convert Zero Datetime=True, zero dates in MySQL come back as DateTime.MinValue instead
    ''' of raising an error when they are read.
    ''' </summary>
    Dim objConnection2 As New MySqlConnection("Data Source=" & Principale.TextBoxDominioMySql.Text & ";Database=" & Principale.TextBoxDataBaseMySql.Text & ";User=" & Principale.TextBoxUserMySql.Text & ";Password=" & Principale.TextBoxPassMySql.Text & ";Connect Timeout=30;Convert Zero Datetime=True")
    ''' <summary>
    ''' StatoInternet receives the flags from InternetGetConnectedState and Connessione receives its
    ''' result; ConnessioneInternet refreshes both.
    ''' </summary>
    Private StatoInternet As Integer
    Private Connessione As Boolean
    ''' <summary>
    ''' IDRete is the suffix of every remote table name used below, for example TAB plus IDRete or
    ''' Table20OL plus IDRete.
    ''' </summary>
    Private IDRete As String = Principale.TextBoxROL.Text
    ''' <summary>
    ''' NomeLocale is written into the NomeLocale column of uploaded rows and is the filter of every
    ''' remote DELETE, so rows with other values are left alone.
    ''' </summary>
    Private NomeLocale As String = Principale.TextBoxLocal.Text
    ''' <summary>
    ''' 0 means idle and 1 means a sync was requested. Button1_Click sets it, and it goes back to 0
    ''' when the sync is refused or when BackgroundWorker1_DoWork ends.
    ''' </summary>
    Private avvio As Integer = 0
    ''' <summary>
    ''' Barcode used by BackgroundWorker2. SincronizzaOL sets it before starting that worker, and
    ''' DelMerceOL and Ins_modSINC read it. RiempiOnLine declares a local of the same name that
    ''' hides this field.
    ''' </summary>
    Private NewCodBar As String = ""
    Public WithEvents TCP00 As New WebClient
    Private Sub SincronizzaROL_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' The call writes its state flags into StatoInternet.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean
    Private Sub SincronizzaROL_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    End Sub
    ''' <summary>
    ''' Connessione is stale until this runs, so callers invoke it just before they test the flag.
    ''' </summary>
    Private Sub ConnessioneInternet()
        Connessione = InternetGetConnectedState(StatoInternet, 0)
    End Sub
    ''' <summary>
    ''' Wraps a name in backticks and doubles any backtick inside it, so a name such as A`B becomes
    ''' `A``B` and stays one identifier in the SQL text.
    ''' </summary>
    Private Function QuotaIdentificatore(ByVal nome As String) As String
        Return "`" & nome.Replace("`", "``") & "`"
    End Function
    ''' <summary>
    ''' Sets a progress bar from a worker on the form's thread. Once the form is closed the bars
    ''' are left alone and the work goes on.
    ''' </summary>
    Private Sub Barra(ByVal azione As MethodInvoker)
        ' Passes this form to the shared overload, which does the disposal checks.
        Barra(Me, azione)
    End Sub
    ''' <summary>
    ''' Invoke is synchronous: the worker waits until the UI thread has run the action. The catches
    ''' cover a form that gets disposed between the IsDisposed check and the Invoke.
    ''' </summary>
    Friend Shared Sub Barra(ByVal modulo As Form, ByVal azione As MethodInvoker)
        Try
            If Not modulo.IsDisposed Then modulo.Invoke(azione)
        Catch ex As ObjectDisposedException
        Catch ex As InvalidOperationException
        End Try
    End Sub
    Private Sub sincronizza()
        ' A second request while BackgroundWorker1 runs only shows a message. avvio stays 1 in
        ' that case and is reset when the running job ends.
        If BackgroundWorker1.IsBusy <> True Then
            'Start the asynchronous operation.
            ConnessioneInternet()
            ' Uses And, not AndAlso, so every operand is evaluated. ConnessioneInternet has
            ' already run by this point, so Connessione is current.
            If Principale.TextBoxInternetCheck.Text = "1" And Connessione = True Then
                ' MsgBox is modal, so the worker starts only after the user dismisses this
                ' message.
                MsgBox("Sincronizzazione Avviata")
                BackgroundWorker1.RunWorkerAsync()
            Else
                ' Resetting avvio here lets the next Button1 click try again.
                avvio = 0
                MsgBox("Nessuna connessione Internet!", MsgBoxStyle.Critical)
            End If
        Else
            MsgBox("Il processo di Sincronizzaizone è in esecuzione.", MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Removes this NomeLocale's rows from the TAB summary table. DoWork calls it right before
    ''' RiempiOnLine, so the refill does not add to old rows.
    ''' </summary>
    Private Sub azzeraOnLine()

        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If

        Dim azzera As Object
        ' With IDRete 7 the text is DELETE FROM `TAB7` WHERE `NomeLocale`=@NomeLocale, and the
        ' value is bound below as a parameter.
        azzera = "DELETE FROM " & QuotaIdentificatore("TAB" & IDRete) & " WHERE `NomeLocale`=@NomeLocale"
        Dim sqlCommand1 As MySqlClient.MySqlCommand = New MySqlClient.MySqlCommand(azzera, objConnection2)
        sqlCommand1.Parameters.AddWithValue("@NomeLocale", NomeLocale)
        ' ExecuteScalar only runs the DELETE here. A statement with no result set yields Nothing,
        ' so the variable ends up holding Nothing.
        Dim sqlAdapter1 As MySqlClient.MySqlDataAdapter = sqlCommand1.ExecuteScalar
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If

    End Sub
    ''' <summary>
    ''' Builds one summary row per distinct CODICE in Table20. Barcode and description come from the
    ''' first matching row, and the quantity is the sum of CampoN1 over all rows of that code. Rows
    ''' with a zero sum are not uploaded.
    ''' </summary>
    Private Sub RiempiOnLine()

        '1) Conta il numero di merce nella Table20 ed assegna a conteggio il numero di oggetti.
        '2) Dichiaro un array con dimensioni pari a quelle di conteggio +1
        '3) Riempio l'array con la descrizione della merce
        'Inserisce tutti i dati nella tabella del database online.

        Dim CodiceMerce(500000)
        Dim Descrizione As String
        Dim Comando As Object
        Dim DR As OleDbDataReader
        Dim DR2 As MySqlDataReader
        Dim ObjCmd As OleDbCommand
        Dim NewCodBar As String
        Dim NumMerce As Integer
        ' Holds the CampoN1 sum of the current code, which is written into Qt.
        Dim PrezzoC As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If

        ' The count sets how many codes the second query is read for, so both queries must see the
        ' same set of codes.
        Comando = "SELECT Count(*) FROM (SELECT distinct(CODICE) FROM Table20)" 'Conteggio dei modelli di montature (modelli differenti)

        ObjCmd = New OleDbCommand(Comando, objConnection)
        DR = ObjCmd.ExecuteReader
        DR.Read()
        NumMerce = DR(0) ' Numero di modelli di montature
        DR.Close()
        If NumMerce > 0 Then
            Comando = "SELECT distinct(CODICE) FROM Table20"
            Dim ObjCmd4 As New OleDbCommand(Comando, objConnection)
            Dim DR4 As OleDbDataReader = ObjCmd4.ExecuteReader
            ' The Read result is not checked, so exactly NumMerce rows are taken. CodiceMerce
            ' holds indexes 0 to 500000, so at most 500001 distinct codes fit.
            For i = 0 To NumMerce - 1
                DR4.Read()
                CodiceMerce(i) = DR4(0)
            Next
            DR4.Close()
            For i = 0 To NumMerce - 1

                Comando = "SELECT * FROM Table20 WHERE CODICE=?"
                Dim ObjCmd2 As New OleDbCommand(Comando, objConnection)
                ObjCmd2.Parameters.AddWithValue("CODICE", CodiceMerce(i))
                Dim DR2OL As OleDbDataReader = ObjCmd2.ExecuteReader
                ' A code whose rows are gone by the time of this query is skipped and gets no
                ' summary row.
                If Not DR2OL.Read() Then
                    DR2OL.Close()
                    Continue For
                End If
                ' Columns are taken by position, so the barcode is the third column of Table20 and
                ' the description the fifth. Reordering Table20's columns changes what is
                ' uploaded.
                NewCodBar = DR2OL(2).ToString()
                Descrizione = DR2OL(4).ToString()
                DR2OL.Close()

                Comando = "SELECT sum(CampoN1) FROM Table20 WHERE CODICE=?" ' Conto quante montature di questo modello ci sono in magazzino
                Dim ObjCmdN As New OleDbCommand(Comando, objConnection)
                ObjCmdN.Parameters.AddWithValue("CODICE", CodiceMerce(i))
                Dim DRN As OleDbDataReader = ObjCmdN.ExecuteReader
                DRN.Read()
                ' SUM over no rows or only nulls gives DBNull, which becomes 0 and is then skipped
                ' at the next check. Assigning the value to an Integer rounds a fractional sum.
                PrezzoC = If(IsDBNull(DRN(0)), 0, DRN(0))
                DRN.Close()

                ' Only a zero sum is filtered out, so negative sums are still uploaded.
                If PrezzoC <> 0 Then

                    Comando = "INSERT INTO " & QuotaIdentificatore("TAB" & IDRete) & " (`ID`, `Qt`, `CodBar`, `Descr`, `NomeLocale`, `Data`) VALUES "
                    ' ID is sent as NULL so the remote table assigns it. Qt is put into the text
                    ' as a quoted literal, and the date is built from today's year, month and day
                    ' with no zero padding, so month 3 and day 5 give Y-3-5.
                    Comando = Comando & "(NULL,'" & PrezzoC & "',@CodBar,@Descr,@NomeLocale,'" & Date.Today.Year.ToString & "-" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString & "');"
                    Dim sqlCommand2 As MySqlClient.MySqlCommand = New MySqlClient.MySqlCommand(Comando, objConnection2)
                    sqlCommand2.Parameters.AddWithValue("@CodBar", NewCodBar)
                    sqlCommand2.Parameters.AddWithValue("@Descr", Descrizione)
                    sqlCommand2.Parameters.AddWithValue("@NomeLocale", NomeLocale)
                    Dim sqlAdapter2 As MySqlClient.MySqlDataAdapter = sqlCommand2.ExecuteScalar

                End If

            Next
        Else
            ' The summary table was already cleared by azzeraOnLine, so with an empty Table20 no
            ' rows remain remotely for this NomeLocale.
            MsgBox("Nessuna merce in magazzino.", MsgBoxStyle.Information)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If
    End Sub
    ''' <summary>
    ''' The steps run in a fixed order. The TAB summary is rebuilt first. Then the Table20 mirror is
    ''' created or widened, cleared and refilled. Last, the CaricoPerRemoto mirror is only created
    ''' or widened and gets no rows. The first exception stops the remaining steps.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Try
            azzeraOnLine()
            RiempiOnLine()


            ' Must run before AzzeraTabellaOnLine and sincronizzaTabellaOnLine, because both query
            ' the mirror table and fail when it does not yet exist.
            ProvaCreaAOL("Table20")
            AzzeraTabellaOnLine("Table20")


            sincronizzaTabellaOnLine("Table20")

            CreaCaricoPerRemoto("CaricoPerRemoto")
        Catch ex As Exception
            ' Exit Sub skips the completion message, but the Finally block still runs first.
            MsgBox("Sincronizzazione non riuscita: " & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        Finally
            ' Resetting avvio here, whether the job succeeds or fails, is what lets Button1 start
            ' a new sync.
            avvio = 0
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
        End Try
        MsgBox("Sincronizzazione Terminata.")

    End Sub
    ''' <summary>
    ''' Copies every row of a local table into its mirror on MySQL, one INSERT per row. The column
    ''' list comes from the remote table and the values from the local row in local column order.
    ''' After the first remote column, which is NomeLocale, the remote columns must therefore match
    ''' the local ones in count and order.
    ''' </summary>
    Private Sub sincronizzaTabellaOnLine(ByVal NomeTabella As String)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The row count sets both the progress bar range and the number of rows read in the copy
        ' loop.
        Dim Comando As String = "SELECT Count(*) FROM " & NomeTabella
        Dim ObjCmd As New OleDbCommand(Comando, objConnection)
        Dim DR As OleDbDataReader = ObjCmd.ExecuteReader
        Dim NumMerce As Integer
        DR.Read()
        NumMerce = DR(0)
        DR.Close()
        If NumMerce > 0 Then
            ' Maximum is set before any Value is assigned in the loop.
            Barra(Sub() ProgressBar3.Maximum = NumMerce)
            Dim InsertTable As Object
            Dim NomiCampiCampoOL(), TipoCampiCampoOL() As String
            Dim NomiCampiCampo(), TipoCampiCampo() As String
            Dim Totale As String
            Dim Contatore As Integer = 0
            Dim Contatore2 As Integer = 0
            Dim z = 0
            Dim conteggioCampi As Integer = 0
            Dim conteggioCampiOL As Integer = 0

            Dim Tabella As New DataTable
            Dim Tabella2 As New DataTable
            'Carico le Colonne delle Tabelle
            'CARICO TABELLA ON LINE
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            'OL
            Comando = "Select * From " & QuotaIdentificatore(NomeTabella & "OL" & IDRete)
            Dim SqlCommand As MySqlClient.MySqlCommand = New MySqlClient.MySqlCommand(Comando, objConnection2)
            Dim dr2 As MySqlClient.MySqlDataReader = SqlCommand.ExecuteReader
            ' The whole remote table is loaded only to learn its column names and types.
            Tabella.Load(dr2)
            For Each tabellaCampo2 As DataColumn In Tabella.Columns
                conteggioCampiOL += 1
            Next
            ' Arrays are sized count+1, so valid entries are 0 to count-1.
            ReDim NomiCampiCampoOL(conteggioCampiOL)
            ReDim TipoCampiCampoOL(conteggioCampiOL)
            Tabella.Load(dr2)
            For Each Colonna2 As DataColumn In Tabella.Columns
                NomiCampiCampoOL(Contatore2) = Colonna2.ColumnName
                TipoCampiCampoOL(Contatore2) = Colonna2.DataType.Name
                Contatore2 += 1
            Next

            'LOCALE
            Comando = "SELECT * FROM " & NomeTabella
            Dim ObjCmd2 As New OleDbCommand(Comando, objConnection)
            Dim DR2L As OleDbDataReader = ObjCmd2.ExecuteReader
            Tabella2.Load(DR2L)
            For Each tabellaCampo As DataColumn In Tabella2.Columns
                conteggioCampi += 1
            Next
            ReDim NomiCampiCampo(conteggioCampi)
            ReDim TipoCampiCampo(conteggioCampi)
            Tabella2.Load(DR2L)
            For Each Colonna As DataColumn In Tabella2.Columns
                NomiCampiCampo(Contatore) = Colonna.ColumnName
                TipoCampiCampo(Contatore) = Colonna.DataType.Name
                Contatore += 1
            Next

            'Preparazione di InsertTable e Totale
            InsertTable = "INSERT INTO " & QuotaIdentificatore(NomeTabella & "OL" & IDRete) & " ("
            ' Example: remote columns NomeLocale, ID, CampoA1 give INSERT INTO `Table20OL7`
            ' (NomeLocale,ID,CampoA1,) at this point.
            For i = 0 To conteggioCampiOL - 1
                InsertTable &= NomiCampiCampoOL(i) & ","
            Next

            InsertTable = InsertTable & ")"
            ' Turns the trailing ",)" into ") VALUES (@NomeLocale,", so in the example above the
            ' text becomes (NomeLocale,ID,CampoA1) VALUES (@NomeLocale, and the row values are
            ' appended after it.
            InsertTable = InsertTable.Replace(",)", ") VALUES (@NomeLocale,")

            Totale = "'"
            ' The remote connection is closed while the local reader is opened and is reopened for
            ' each row's INSERT.
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            'Dichiarazione di qualche variabile
            Dim OrdineCampo As String = ""
            Dim totOrdineCampo As String = ""

            'Riempimento dell'array locale della tabella
            'LOCALE
            Comando = "SELECT * FROM " & NomeTabella
            Dim ObjCmd1 As New OleDbCommand(Comando, objConnection)
            Dim DR1 As OleDbDataReader = ObjCmd1.ExecuteReader
            Dim d, c As Integer

            'Dato il numero di montature passate dal controllo nella tabella del database faccio un ciclo
            For ProgressBarValue = 0 To NumMerce - 1
                ' A fresh local is declared each pass, so each lambda sees its own row number, 1
                ' to NumMerce.
                Dim valoreBarra As Integer = ProgressBarValue + 1
                Barra(Sub() ProgressBar3.Value = valoreBarra)

                ' The Read result is not checked, so the loop relies on the table holding NumMerce
                ' rows.
                DR1.Read()

                'Preparo le Istruzioni Insert Into e Key relativi a QUESTA TABELLA
                'Ciclo for che andrà ciclato N volte dove N è il numero di campi della tabella in questione

                totOrdineCampo = ""
                ' A new command for each row keeps the @Valore parameters of one row from building
                ' up on the next row's command.
                Dim sqlCommand1 As MySqlClient.MySqlCommand = New MySqlClient.MySqlCommand()
                For c = 0 To conteggioCampi - 1
                    ' Type names are mapped with String to Text, Int32 to Int and DateTime to
                    ' Date, and only the Date result goes down this branch. The time of day is
                    ' dropped and replaced with 00:00:00. A value that cannot be read as DateTime,
                    ' such as DBNull, is sent as an empty string.
                    If TipoCampiCampo(c).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                        Dim valoreData As String
                        Try
                            Dim d1 As DateTime = DR1(c)
                            valoreData = d1.Year & "-" & d1.Month & "-" & d1.Day & " 00:00:00"
                        Catch ex As Exception
                            valoreData = ""
                        End Try
                        ' Parameter names carry the column index, so column 3 is bound as
                        ' @Valore3.
                        totOrdineCampo = totOrdineCampo & "@Valore" & c & ","
                        sqlCommand1.Parameters.AddWithValue("@Valore" & c, valoreData)
                    Else
                        ' An ID column is sent as a literal Null, so the remote auto-increment key
                        ' assigns a new value and the local ID is not copied.
                        If NomiCampiCampo(c) = "ID" Then
                            totOrdineCampo = totOrdineCampo & "Null,"
                        Else

                            totOrdineCampo = totOrdineCampo & "@Valore" & c & ","
                            If TipoCampiCampo(c) = "String" Then
                                ' String columns go through ToString, which turns DBNull into an
                                ' empty string. Other types at the next branch are passed as they
                                ' are, so DBNull reaches MySQL as NULL.
                                sqlCommand1.Parameters.AddWithValue("@Valore" & c, DR1(c).ToString())
                            Else
                                sqlCommand1.Parameters.AddWithValue("@Valore" & c, DR1(c))
                            End If
                        End If

                    End If

                Next

                totOrdineCampo = totOrdineCampo & ")"
                ' Drops the last comma. For example Null,@Valore1,) becomes Null,@Valore1), which
                ' closes the VALUES list opened in InsertTable.
                totOrdineCampo = totOrdineCampo.Replace(",)", ")")

                If objConnection2.State = ConnectionState.Closed Then
                    objConnection2.Open()
                End If
                Dim TotaleC As String = InsertTable & totOrdineCampo
                sqlCommand1.CommandText = TotaleC
                sqlCommand1.Connection = objConnection2
                ' MySQL parameters are matched by name, so adding @NomeLocale after the row values
                ' still binds it to the first VALUES slot.
                sqlCommand1.Parameters.AddWithValue("@NomeLocale", NomeLocale)
                Dim sqlAdapter1 As MySqlClient.MySqlDataAdapter = sqlCommand1.ExecuteScalar
                If objConnection2.State = ConnectionState.Open Then
                    objConnection2.Close()
                End If
            Next
            DR1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If
    End Sub

    ''' <summary>
    ''' Deletes this NomeLocale's rows from the mirror table before it is refilled. Filling
    ''' ProgressBar2 to its Maximum marks the step as finished.
    ''' </summary>
    Private Sub AzzeraTabellaOnLine(ByVal NomeTabella As String)

        ' The connection is closed first, so the DELETE always runs on a freshly opened
        ' connection.
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If
        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If

        Dim azzera As Object
        azzera = "DELETE FROM " & QuotaIdentificatore(NomeTabella & "OL" & IDRete) & " WHERE `NomeLocale`=@NomeLocale"
        Dim sqlCommand1 As MySqlClient.MySqlCommand = New MySqlClient.MySqlCommand(azzera, objConnection2)
        sqlCommand1.Parameters.AddWithValue("@NomeLocale", NomeLocale)
        Dim sqlAdapter1 As MySqlClient.MySqlDataAdapter = sqlCommand1.ExecuteScalar
        Barra(Sub() ProgressBar2.Value = ProgressBar2.Maximum)
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If
    End Sub

    ''' <summary>
    ''' Makes sure the mirror table exists and has the local columns. The Try path probes the mirror
    ''' and adds columns that are missing at the end. Any exception in it goes to the Catch path,
    ''' which issues CREATE TABLE. If the table already exists, that CREATE fails too and the
    ''' exception reaches DoWork.
    ''' </summary>
    Private Sub ProvaCreaAOL(ByVal NomeTabella As String)

        Dim StrAggiorna As String = ""
        Dim indCampiAOL As Integer = 0
        Dim indCampiAOLT As Integer = 0
        Dim IDOk As Integer = 0
        Try


            'Mandare in esecuzione la funzione CreaAOL in qualsiasi tabella da sincronizare.
            'In ciclo confronta i primi campi di ogni tabella.
            '1)Controlla se la tabella esiste.
            '1a)Tabella.getexists.

            '2)Controlla se i campi esistono.
            'GetExists  0 non esiste 1 esiste.
            'datatype.name (String, datetime, Int32)
            'CampoAOL.Type=tabella.Type

            'Confronta il nome ed il tipo.
            'Verifica esistenza tabella.

            Dim CampiTabOL(), CampiTab(), CampiTabOLT(), CampiTabT() As String
            IDOk = 0
            Dim AvanzamentoTot, AvanzamentoOL As Integer
            AvanzamentoOL = 0
            AvanzamentoTot = 0

            Dim SqlCommand As MySqlClient.MySqlCommand
            Dim SqlCommandOL As MySqlClient.MySqlCommand

            'APRO LA CONNESIONE ONLINE PER AVERE LA CONTEGGIO DI QUANTI CAMPI HA LA TABELLA ONLIN 
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            ' Probe query: a missing table or a missing ID column makes it throw, which sends
            ' control to the Catch block that creates the table.
            Dim Comando As Object = "Select ID From " & QuotaIdentificatore(NomeTabella & "OL" & IDRete)
            SqlCommandOL = New MySqlClient.MySqlCommand(Comando, objConnection2)
            ' The reader is opened only to test that the query runs, and the connection is closed
            ' right after.
            Dim SqlDROL As MySqlClient.MySqlDataReader = SqlCommandOL.ExecuteReader
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If

            'ESEGUO UN CONTEGGIO DI QUANTO SONO I CAMPI NELLA TABELLA LOCALE E ONLINE
            'APRO LE CONNESIONI
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            'LOADS
            Dim TabellaOL As New DataTable
            Dim TabellaL As New DataTable

            Comando = "SELECT * FROM " & NomeTabella
            Dim ObjCmd As New OleDbCommand(Comando, objConnection)
            Dim dr As OleDbDataReader = ObjCmd.ExecuteReader

            'Faccio un contegggio dei campi della tabella locale.
            TabellaL.Load(dr)
            For Each TabellaLC As DataColumn In TabellaL.Columns
                indCampiAOLT = indCampiAOLT + 1
            Next

            ReDim CampiTab(indCampiAOLT)
            ReDim CampiTabT(indCampiAOLT)

            'Riempio 2 array uno con i nomi dei campi/colonne della tabella
            'e l'altro con i tipi di dato.
            TabellaL.Load(dr)
            ' The ReDim arrays hold the local column names and type names by position, with IDOk
            ' ending at the local column count.
            For Each TabellaLK As DataColumn In TabellaL.Columns
                CampiTab(IDOk) = TabellaLK.ColumnName
                CampiTabT(IDOk) = TabellaLK.DataType.Name
                IDOk = IDOk + 1
            Next


            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            Comando = "Select * From " & QuotaIdentificatore(NomeTabella & "OL" & IDRete)
            SqlCommand = New MySqlClient.MySqlCommand(Comando, objConnection2)
            Dim SqlDR As MySqlClient.MySqlDataReader = SqlCommand.ExecuteReader

            'Faccio un conteggio per preparare un array di lunghezza corretta.
            TabellaOL.Load(SqlDR)
            For Each TabellaCampo As DataColumn In TabellaOL.Columns
                AvanzamentoTot = AvanzamentoTot + 1
            Next
            ReDim CampiTabOL(AvanzamentoTot)
            ReDim CampiTabOLT(AvanzamentoTot)

            'Carico 2 array uno con i nomi dei campi e l'altro con i tipi di dato.
            TabellaOL.Load(SqlDR)
            For Each TabellaCampo As DataColumn In TabellaOL.Columns
                CampiTabOL(AvanzamentoOL) = TabellaCampo.ColumnName
                CampiTabOLT(AvanzamentoOL) = TabellaCampo.DataType.Name
                AvanzamentoOL = AvanzamentoOL + 1
            Next

            ' Once the remote columns are read, the connection is closed and the counts are
            ' compared. The remote table has the extra NomeLocale column, so the method returns
            ' when the remote count equals the local count plus one, for example 11 against 10.
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If

            'ESCO SE SONO UGUALI PER FORZA SONO A POSTO... 
            If AvanzamentoOL = IDOk + 1 Then Exit Sub

            '******HO LA TABELLA OL CON MENO CAMPI RISPETTO A QUELLA LOCALE

            'Confronto colonna per colonna 

            For i = 0 To indCampiAOLT - 1
                ' Columns are compared by position only. Local column i sits at remote position
                ' i+1, so it is missing when i >= remote count - 1. With 12 local columns and 11
                ' remote, i=10 and i=11 are added.
                If i >= AvanzamentoTot - 1 Then

                    'confrontare il nome in posizione i-esimo dell'array di tabella con quello dell'array di tabella online (verificare per tipo campo se č necessario alterare la tabella)
                    'Se č come tutti gli altri campi lo salto
                    'Se č diverso lo devo trovare altrove: 
                    'Posso fare una cosa del genere Se c'č lo alter table con giusta posizione del campo se no devo fare uno scambio di posto.

                    If objConnection2.State = ConnectionState.Closed Then
                        objConnection2.Open()
                    End If

                    'Ora in funzione del tipo aggiungo il campo mancante alla tabella On Line.
                    Dim AggiuntaCampoTabellaOL As Object = "alter table " & QuotaIdentificatore(NomeTabella & "OL" & IDRete) & " add column " & CampiTab(i) & " " & CampiTabT(i).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date")

                    ' Other .NET type names, such as Double, go into the ALTER TABLE unchanged as
                    ' the SQL type.
                    Dim sqlProva As MySqlClient.MySqlCommand = New MySqlClient.MySqlCommand(AggiuntaCampoTabellaOL, objConnection2)
                    Dim sqlAdapterProva As MySqlClient.MySqlDataAdapter = sqlProva.ExecuteScalar()
                    If objConnection2.State = ConnectionState.Open Then
                        objConnection2.Close()
                    End If
                    If objConnection2.State = ConnectionState.Closed Then
                        objConnection2.Open()
                    End If

                    'AZZERO IL CAMPO
                    StrAggiorna = "UPDATE " & QuotaIdentificatore(NomeTabella & "OL" & IDRete) & " SET " & CampiTab(i) & "=''"
                    ' Sets the new column to an empty string in every existing remote row.
                    Dim SqlProvaAggiorna As MySqlClient.MySqlCommand = New MySqlClient.MySqlCommand(StrAggiorna, objConnection2)
                    Dim sqlAdapterAggiorna As MySqlClient.MySqlDataAdapter = SqlProvaAggiorna.ExecuteScalar()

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
            Exit Sub

        Catch ex As Exception
            ' Reached when any step of the Try block throws, most plainly when the mirror table is
            ' missing. The code then builds the table from the local columns.
            IDOk = 0

            'MANCA LA TABELLA ON LINE E DEVO DUNQUE CREARLA
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim cmdTableL As OleDbCommand
            Dim drTableL As OleDbDataReader
            Dim myValueL As String = ""
            Dim tableLoc As New DataTable
            Dim CurrentColumnsL As Integer = 0
            Dim CampiTab(), CampiTabT() As String
            'Comando per sapere il numero di colonne che la tabella ha inmodo da inizializzare 
            'In modo dinamico l'array,contenente i vari campi, e la custom progress bar.
            '**************************************
            Dim comandOL As Object = "SELECT * FROM " & NomeTabella
            cmdTableL = New OleDbCommand(comandOL, objConnection)
            drTableL = cmdTableL.ExecuteReader
            tableLoc.Load(drTableL)
            For Each DatacumnT As DataColumn In tableLoc.Columns
                CurrentColumnsL = CurrentColumnsL + 1
            Next
            ' The bar is stepped once per column in the loop below, so it reaches Maximum as the
            ' last column is added.
            Barra(Sub() ProgressBar1.Maximum = CurrentColumnsL)
            '********************************
            ReDim CampiTab(CurrentColumnsL)
            ReDim CampiTabT(CurrentColumnsL)
            tableLoc.Load(drTableL)
            For Each DatacumnT As DataColumn In tableLoc.Columns
                CampiTab(IDOk) = DatacumnT.ColumnName
                CampiTabT(IDOk) = DatacumnT.DataType.Name
                IDOk = IDOk + 1
            Next

            ' NomeLocale is created as the first column, which is the layout the INSERT in
            ' sincronizzaTabellaOnLine assumes with VALUES (@NomeLocale, ...).
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            'MUltiriga
            Dim creaTabella As Object = "create table " & QuotaIdentificatore(NomeTabella & "OL" & IDRete) & " (NomeLocale Text(255),"
            For i = 0 To CurrentColumnsL - 1
                Barra(Sub() ProgressBar1.Value += 1)
                'tipicampi define quanto lungo
                myValueL = ""
                ' A column named ID becomes the auto-increment primary key. That is why inserts
                ' send Null for it.
                If CampiTab(i) = "ID" Then
                    myValueL = " Primary Key AUTO_INCREMENT"
                End If
                ' Only for DettaglioMontatura, the column DiV is created remotely as DiVOL.
                If NomeTabella = "DettaglioMontatura" And CampiTab(i) = "DiV" Then
                    CampiTab(i) = "DiVOL"
                End If

                creaTabella = creaTabella & CampiTab(i) & " " & CampiTabT(i).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") & myValueL & ","

            Next

            creaTabella = creaTabella & ")"
            ' Removes the comma after the last column, which closes the column list.
            creaTabella = creaTabella.replace(",)", ")")

            Dim sqlCommand As MySqlClient.MySqlCommand = New MySqlClient.MySqlCommand(creaTabella, objConnection2)
            Dim sqlAdapter As MySqlClient.MySqlDataAdapter = sqlCommand.ExecuteScalar
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

        End Try

        ' The Try path leaves through Exit Sub, so ProgressBar1 is filled here only after the
        ' table was created in Catch.
        Barra(Sub() ProgressBar1.Value = ProgressBar1.Maximum)
    End Sub

    ''' <summary>
    ''' avvio=1 blocks repeated clicks until the request is refused or the job ends. Clicks made
    ''' meanwhile are ignored silently.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If avvio = 0 Then
            avvio = 1
            ' The text box is read live, while IDRete was copied when the form was created.
            ' TrimEnd treats a value of only spaces as empty.
            If Principale.TextBoxROL.Text.TrimEnd(" ") <> "" Then
                sincronizza()
            Else
                avvio = 0
                MsgBox("Nessuna Rete Selezionata.", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Pushes the rows of one barcode in the background. When either worker is busy or the
    ''' connection check fails, it does nothing and shows no message. NewCodBar is set only when
    ''' the push starts.
    ''' </summary>
    Public Sub SincronizzaOL(CodBar As String)
        ' And evaluates both IsBusy checks. This job starts only when neither worker is running,
        ' because both workers use the same two connections.
        If BackgroundWorker2.IsBusy <> True And BackgroundWorker1.IsBusy <> True Then
            'Start the asynchronous operation.
            ConnessioneInternet()
            If Principale.TextBoxInternetCheck.Text = "1" And Connessione = True Then
                NewCodBar = CodBar
                BackgroundWorker2.RunWorkerAsync()
            End If
        End If
    End Sub
    Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        ' DelMerceOL runs before Ins_modSINC, so the barcode's remote rows are replaced, not
        ' duplicated. There is no Try here, so an exception ends the worker.
        If IDRete <> "" Then
            DelMerceOL()
            Ins_modSINC()
        End If

    End Sub
    Private Sub DelMerceOL()

        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If

        Dim azzera As Object
        ' Table20OL plus IDRete is the mirror that ProvaCreaAOL creates. The filter matches both
        ' the barcode in CampoA1 and this NomeLocale.
        azzera = "DELETE From " & QuotaIdentificatore("Table20OL" & IDRete) & " WHERE CampoA1=@CodBar AND NomeLocale=@NomeLocale"
        Dim sqlCommand1 As MySqlClient.MySqlCommand = New MySqlClient.MySqlCommand(azzera, objConnection2)
        sqlCommand1.Parameters.AddWithValue("@CodBar", NewCodBar)
        sqlCommand1.Parameters.AddWithValue("@NomeLocale", NomeLocale)
        Dim sqlAdapter1 As MySqlClient.MySqlDataAdapter = sqlCommand1.ExecuteScalar
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If


    End Sub
    ''' <summary>
    ''' Uses the same per-row INSERT scheme as sincronizzaTabellaOnLine, limited to Table20 rows
    ''' whose CampoA1 equals NewCodBar. When no row matches, nothing is inserted, so after
    ''' DelMerceOL the barcode has no remote rows.
    ''' </summary>
    Private Sub Ins_modSINC()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Comando As String = "SELECT Count(*) From Table20 WHERE CampoA1=?"
        Dim ObjCmd As New OleDbCommand(Comando, objConnection)
        ' OleDb parameters are bound by position, so the name given here does not matter; only the
        ' order of the ? markers does.
        ObjCmd.Parameters.AddWithValue("CampoA1", NewCodBar)
        Dim DR As OleDbDataReader = ObjCmd.ExecuteReader
        Dim NumMerce As Integer
        DR.Read()
        NumMerce = DR(0)
        DR.Close()
        If NumMerce > 0 Then
            ' The progress bar range is the number of rows with this barcode, not the whole table.
            Barra(Sub() ProgressBar3.Maximum = NumMerce)
            Dim InsertTable As Object
            Dim NomiCampiCampoOL(), TipoCampiCampoOL() As String
            Dim NomiCampiCampo(), TipoCampiCampo() As String
            Dim Totale As String
            Dim Contatore As Integer = 0
            Dim Contatore2 As Integer = 0
            Dim z = 0
            Dim conteggioCampi As Integer = 0
            Dim conteggioCampiOL As Integer = 0

            Dim Tabella As New DataTable
            Dim Tabella2 As New DataTable
            'Carico le Colonne delle Tabelle
            'CARICO TABELLA ON LINE
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            'OL
            Comando = "Select * From " & QuotaIdentificatore("Table20OL" & IDRete)
            Dim SqlCommand As MySqlClient.MySqlCommand = New MySqlClient.MySqlCommand(Comando, objConnection2)
            Dim dr2 As MySqlClient.MySqlDataReader = SqlCommand.ExecuteReader
            Tabella.Load(dr2)
            For Each tabellaCampo2 As DataColumn In Tabella.Columns
                conteggioCampiOL += 1
            Next
            ReDim NomiCampiCampoOL(conteggioCampiOL)
            ReDim TipoCampiCampoOL(conteggioCampiOL)
            Tabella.Load(dr2)
            For Each Colonna2 As DataColumn In Tabella.Columns
                NomiCampiCampoOL(Contatore2) = Colonna2.ColumnName
                TipoCampiCampoOL(Contatore2) = Colonna2.DataType.Name
                Contatore2 += 1
            Next

            'LOCALE
            Comando = "SELECT * From Table20 WHERE CampoA1=?"
            Dim ObjCmd2 As New OleDbCommand(Comando, objConnection)
            ' The local column schema is read from the filtered query, so the value columns line
            ' up with the full Table20 column order.
            ObjCmd2.Parameters.AddWithValue("CampoA1", NewCodBar)
            Dim DR2L As OleDbDataReader = ObjCmd2.ExecuteReader
            Tabella2.Load(DR2L)
            For Each tabellaCampo As DataColumn In Tabella2.Columns
                conteggioCampi += 1
            Next
            ReDim NomiCampiCampo(conteggioCampi)
            ReDim TipoCampiCampo(conteggioCampi)
            Tabella2.Load(DR2L)
            For Each Colonna As DataColumn In Tabella2.Columns
                NomiCampiCampo(Contatore) = Colonna.ColumnName
                TipoCampiCampo(Contatore) = Colonna.DataType.Name
                Contatore += 1
            Next

            'Preparazione di InsertTable e Totale
            InsertTable = "INSERT INTO " & QuotaIdentificatore("Table20OL" & IDRete) & " ("
            For i = 0 To conteggioCampiOL - 1
                InsertTable &= NomiCampiCampoOL(i) & ","
            Next

            InsertTable = InsertTable & ")"
            ' Same rewrite as in sincronizzaTabellaOnLine: the trailing ",)" becomes ") VALUES
            ' (@NomeLocale," in front of the row values.
            InsertTable = InsertTable.Replace(",)", ") VALUES (@NomeLocale,")

            Totale = "'"
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            'Dichiarazione di qualche variabile
            Dim OrdineCampo As String = ""
            Dim totOrdineCampo As String = ""

            'Riempimento dell'array locale della tabella
            'LOCALE
            Comando = "SELECT * FROM Table20 WHERE CampoA1=?"
            Dim ObjCmd1 As New OleDbCommand(Comando, objConnection)
            ObjCmd1.Parameters.AddWithValue("CampoA1", NewCodBar)
            Dim DR1 As OleDbDataReader = ObjCmd1.ExecuteReader
            Dim d, c As Integer

            'Dato il numero di montature passate dal controllo nella tabella del database faccio un ciclo
            For ProgressBarValue = 0 To NumMerce - 1
                ' A fresh local each pass gives each progress lambda its own row number.
                Dim valoreBarra As Integer = ProgressBarValue + 1
                Barra(Sub() ProgressBar3.Value = valoreBarra)

                DR1.Read()

                totOrdineCampo = ""
                Dim sqlCommand1 As MySqlClient.MySqlCommand = New MySqlClient.MySqlCommand()
                For c = 0 To conteggioCampi - 1
                    ' DateTime columns are sent as Y-M-D 00:00:00 text, and unreadable values such
                    ' as DBNull are sent as empty strings.
                    If TipoCampiCampo(c).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                        Dim valoreData As String
                        Try
                            Dim d1 As DateTime = DR1(c)
                            valoreData = d1.Year & "-" & d1.Month & "-" & d1.Day & " 00:00:00"
                        Catch ex As Exception
                            valoreData = ""
                        End Try
                        totOrdineCampo = totOrdineCampo & "@Valore" & c & ","
                        sqlCommand1.Parameters.AddWithValue("@Valore" & c, valoreData)
                    Else
                        ' ID is sent as Null so the remote key assigns a new value.
                        If NomiCampiCampo(c) = "ID" Then
                            totOrdineCampo = totOrdineCampo & "Null,"
                        Else

                            totOrdineCampo = totOrdineCampo & "@Valore" & c & ","
                            If TipoCampiCampo(c) = "String" Then
                                sqlCommand1.Parameters.AddWithValue("@Valore" & c, DR1(c).ToString())
                            Else
                                sqlCommand1.Parameters.AddWithValue("@Valore" & c, DR1(c))
                            End If
                        End If

                    End If

                Next
                totOrdineCampo = totOrdineCampo & ")"
                totOrdineCampo = totOrdineCampo.Replace(",)", ")")

                If objConnection2.State = ConnectionState.Closed Then
                    objConnection2.Open()
                End If
                Dim TotaleC As String = InsertTable & totOrdineCampo
                sqlCommand1.CommandText = TotaleC
                sqlCommand1.Connection = objConnection2
                ' Named binding lets @NomeLocale be added last although it fills the first VALUES
                ' slot.
                sqlCommand1.Parameters.AddWithValue("@NomeLocale", NomeLocale)
                Dim sqlAdapter1 As MySqlClient.MySqlDataAdapter = sqlCommand1.ExecuteScalar
                If objConnection2.State = ConnectionState.Open Then
                    objConnection2.Close()
                End If
            Next
            DR1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If
    End Sub
    ''' <summary>
    ''' Works like ProvaCreaAOL for the CaricoPerRemoto mirror, but the remote table has no
    ''' NomeLocale column. So the counts are compared directly, a missing column is one with i &gt;=
    ''' remote count, and CREATE TABLE lists only the local columns.
    ''' </summary>
    Private Sub CreaCaricoPerRemoto(ByVal NomeTabella As String)

        Dim StrAggiorna As String = ""
        Dim indCampiAOL As Integer = 0
        Dim indCampiAOLT As Integer = 0
        Dim IDOk As Integer = 0
        Try
            Dim CampiTabOL(), CampiTab(), CampiTabOLT(), CampiTabT() As String
            IDOk = 0
            Dim AvanzamentoTot, AvanzamentoOL As Integer
            AvanzamentoOL = 0
            AvanzamentoTot = 0
            Dim SqlCommand As MySqlClient.MySqlCommand
            Dim SqlCommandOL As MySqlClient.MySqlCommand
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            ' Probe query: it throws when the table or its ID column is missing, which sends
            ' control to the Catch block that creates the table.
            Dim Comando As Object = "Select ID From " & QuotaIdentificatore(NomeTabella & "OL" & IDRete)
            SqlCommandOL = New MySqlClient.MySqlCommand(Comando, objConnection2)
            Dim SqlDROL As MySqlClient.MySqlDataReader = SqlCommandOL.ExecuteReader
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If

            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim TabellaOL As New DataTable
            Dim TabellaL As New DataTable
            Comando = "SELECT * FROM " & NomeTabella
            Dim ObjCmd As New OleDbCommand(Comando, objConnection)
            Dim dr As OleDbDataReader = ObjCmd.ExecuteReader
            TabellaL.Load(dr)
            For Each TabellaLC As DataColumn In TabellaL.Columns
                indCampiAOLT = indCampiAOLT + 1
            Next
            ReDim CampiTab(indCampiAOLT)
            ReDim CampiTabT(indCampiAOLT)
            TabellaL.Load(dr)
            For Each TabellaLK As DataColumn In TabellaL.Columns
                CampiTab(IDOk) = TabellaLK.ColumnName
                CampiTabT(IDOk) = TabellaLK.DataType.Name
                IDOk = IDOk + 1
            Next
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            Comando = "Select * From " & QuotaIdentificatore(NomeTabella & "OL" & IDRete)
            SqlCommand = New MySqlClient.MySqlCommand(Comando, objConnection2)
            Dim SqlDR As MySqlClient.MySqlDataReader = SqlCommand.ExecuteReader
            TabellaOL.Load(SqlDR)
            For Each TabellaCampo As DataColumn In TabellaOL.Columns
                AvanzamentoTot = AvanzamentoTot + 1
            Next
            ReDim CampiTabOL(AvanzamentoTot)
            ReDim CampiTabOLT(AvanzamentoTot)
            TabellaOL.Load(SqlDR)
            For Each TabellaCampo As DataColumn In TabellaOL.Columns
                CampiTabOL(AvanzamentoOL) = TabellaCampo.ColumnName
                CampiTabOLT(AvanzamentoOL) = TabellaCampo.DataType.Name
                AvanzamentoOL = AvanzamentoOL + 1
            Next
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            ' Without a NomeLocale column, equal counts mean the layouts already line up, for
            ' example 8 and 8.
            If AvanzamentoOL = IDOk Then
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
                Exit Sub
            End If
            For i = 0 To indCampiAOLT - 1
                ' Example: 8 local columns and 6 remote give i=6 and i=7, which are added with
                ' mapped types and set to an empty string.
                If i >= AvanzamentoTot Then
                    If objConnection2.State = ConnectionState.Closed Then
                        objConnection2.Open()
                    End If
                    Dim AggiuntaCampoTabellaOL As Object = "alter table " & QuotaIdentificatore(NomeTabella & "OL" & IDRete) & " add column " & CampiTab(i) & " " & CampiTabT(i).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date")

                    Dim sqlProva As MySqlClient.MySqlCommand = New MySqlClient.MySqlCommand(AggiuntaCampoTabellaOL, objConnection2)
                    Dim sqlAdapterProva As MySqlClient.MySqlDataAdapter = sqlProva.ExecuteScalar()
                    If objConnection2.State = ConnectionState.Open Then
                        objConnection2.Close()
                    End If
                    If objConnection2.State = ConnectionState.Closed Then
                        objConnection2.Open()
                    End If
                    StrAggiorna = "UPDATE " & QuotaIdentificatore(NomeTabella & "OL" & IDRete) & " SET " & CampiTab(i) & "=''"
                    Dim SqlProvaAggiorna As MySqlClient.MySqlCommand = New MySqlClient.MySqlCommand(StrAggiorna, objConnection2)
                    Dim sqlAdapterAggiorna As MySqlClient.MySqlDataAdapter = SqlProvaAggiorna.ExecuteScalar()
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
            Exit Sub
        Catch ex As Exception
            IDOk = 0

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim cmdTableL As OleDbCommand
            Dim drTableL As OleDbDataReader
            Dim myValueL As String = ""
            Dim tableLoc As New DataTable
            Dim CurrentColumnsL As Integer = 0
            Dim CampiTab(), CampiTabT() As String
            Dim comandOL As Object = "SELECT * FROM " & NomeTabella
            cmdTableL = New OleDbCommand(comandOL, objConnection)
            drTableL = cmdTableL.ExecuteReader
            tableLoc.Load(drTableL)
            For Each DatacumnT As DataColumn In tableLoc.Columns
                CurrentColumnsL = CurrentColumnsL + 1
            Next
            ' This path steps ProgressBar4, one step for each column added to the CREATE TABLE
            ' text.
            Barra(Sub() ProgressBar4.Maximum = CurrentColumnsL)
            ReDim CampiTab(CurrentColumnsL)
            ReDim CampiTabT(CurrentColumnsL)
            tableLoc.Load(drTableL)
            For Each DatacumnT As DataColumn In tableLoc.Columns
                CampiTab(IDOk) = DatacumnT.ColumnName
                CampiTabT(IDOk) = DatacumnT.DataType.Name
                IDOk = IDOk + 1
            Next

            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            ' Unlike the Table20 mirror, no NomeLocale column is added first, so rows sent here
            ' would not be tagged by that column.
            Dim creaTabella As Object = "create table " & QuotaIdentificatore(NomeTabella & "OL" & IDRete) & " ("
            For i = 0 To CurrentColumnsL - 1
                Barra(Sub() ProgressBar4.Value += 1)
                myValueL = ""
                If CampiTab(i) = "ID" Then
                    myValueL = " Primary Key AUTO_INCREMENT"
                End If

                creaTabella = creaTabella & CampiTab(i) & " " & CampiTabT(i).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") & myValueL & ","

            Next

            creaTabella = creaTabella & ")"
            ' Removes the comma after the last column definition before the statement runs.
            creaTabella = creaTabella.replace(",)", ")")

            Dim sqlCommand As MySqlClient.MySqlCommand = New MySqlClient.MySqlCommand(creaTabella, objConnection2)
            Dim sqlAdapter As MySqlClient.MySqlDataAdapter = sqlCommand.ExecuteScalar
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

        End Try

        ' Reached only after the Catch path, because the Try path leaves with Exit Sub. It fills
        ' ProgressBar1.
        Barra(Sub() ProgressBar1.Value = ProgressBar1.Maximum)
    End Sub
End Class
