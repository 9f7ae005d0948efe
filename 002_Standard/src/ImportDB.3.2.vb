' Adds missing tables and columns to the MySQL database whose server, name, user and password are
' read from text boxes on the Principale form. Each routine opens its own connection and runs a
' count query against one table or one column. Any exception from that probe is taken to mean the
' object is missing, so the Catch block reopens the connection and runs the CREATE TABLE or ALTER
' TABLE that supplies it. When the probe succeeds the connection is simply closed and the schema
' is left as it is. The routines that alter FattureR need that table to exist already, for example
' after i2TabFattureR has run.
Imports MySql.Data.MySqlClient
Partial Public Class ImportDB
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Probes TabPrivacy and, only when the probe throws, creates it. Before creating it, the
    ''' routine scans every Utente row and passes each stored password through a per-character
    ''' shift.
    ''' </summary>
    Private Sub i2TabPrivacy()
        ' The connection string is rebuilt from the current text box values on every call, so an
        ' edit on Principale takes effect on the next routine run. Connect Timeout=30 limits the
        ' wait for the server to thirty seconds.
        Dim ConnectionString As String = "Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;"
        Dim ConnessioneM As New MySqlConnection(ConnectionString)
        Dim interrogazioneM As String
        Dim comando As MySqlCommand
        Dim leggitore As MySqlDataReader
        Dim nome As Object
        Dim cmd As MySqlCommand
        Dim myReader As MySqlDataReader
        Dim nome1 As Object
        Dim da As MySqlDataAdapter
        Try
            ' The connection was created just above and is still Closed, so Open always runs here.
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            ' count(*) always returns exactly one row when the table exists, even an empty one.
            ' Success therefore depends only on TabPrivacy being present and reachable.
            interrogazioneM = "SELECT count(*) FROM TabPrivacy"
            comando = New MySqlCommand(interrogazioneM, ConnessioneM)
            leggitore = comando.ExecuteReader()
            leggitore.Read()
            nome = leggitore.Item(0)
            leggitore.Close()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        Catch ex As Exception
            ' Any exception lands here, not only a missing table; a failed Open in the Try also
            ' does. If the server is still unreachable, this second Open throws out of the routine
            ' and nothing is created.
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            'prendo tutto il db utente
            interrogazioneM = "SELECT count(*) FROM Utente"
            ' Utente must exist. If it does not, this query throws out of the Catch and the CREATE
            ' for TabPrivacy below is never reached.
            cmd = New MySqlCommand(interrogazioneM, ConnessioneM)
            myReader = cmd.ExecuteReader
            myReader.Read()
            nome1 = myReader.Item(0)
            myReader.Close()
            ' nome1 holds the count as an Object and is compared by late binding. An empty Utente
            ' skips the scan and goes straight to the CREATE.
            If nome1 > 0 Then
                Dim password1 As String
                Dim passworddec1 As String
                Dim valoreAsc As Object
                Dim spostamento As Integer
                Dim CharX1 As String
                Dim j1 As Integer
                Dim IDX1 As Integer
                'apro il db
                interrogazioneM = "SELECT ID,password FROM Utente"
                cmd = New MySqlCommand(interrogazioneM, ConnessioneM)
                myReader = cmd.ExecuteReader()
                ' The loop runs exactly as many times as the count read above, advancing the
                ' reader one row per pass. It relies on Utente keeping that row count between the
                ' two queries.
                For i As Integer = 0 To CInt(nome1 - 1)
                    myReader.Read()
                    IDX1 = myReader.Item(0)
                    password1 = myReader.Item(1).ToString()
                    passworddec1 = ""
                    For j1 = 0 To password1.Length - 1
                        ' Asc yields the character code, stored as a String. Late binding turns it
                        ' back into a number in the additions below.
                        valoreAsc = Asc(password1.Substring(j1, 1)).ToString
                        CharX1 = ""
                        spostamento = 4
                        ' Codes that would pass 255 wrap around before the shift is added. For
                        ' example, 'a' (97) becomes 101 ('e'), while 253 gives 253+4=257, which is
                        ' over 255, so 253-255=-2 and -2+4=2, giving Chr(2).
                        If (valoreAsc + spostamento) > 255 Then
                            valoreAsc = valoreAsc - 255
                        End If
                        CharX1 = Chr(valoreAsc + spostamento).ToString()
                        ' The shifted characters are appended one at a time in their original
                        ' order, so the result has the same length as password1.
                        passworddec1 = passworddec1 + CharX1
                    Next
                Next
                myReader.Close()
            End If
            ' TabPrivacy is created on the same open connection after the Utente reader is closed.
            ' Its ID is a plain primary key, so inserts must supply a unique value themselves.
            interrogazioneM = "create table TabPrivacy (ID int primary key, DPS text)"
            Dim cmd1 As New MySqlCommand(interrogazioneM, ConnessioneM)
            da = cmd1.ExecuteScalar()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates TABNumeroV, with an ID key and one integer column, when a count(*) probe on it
    ''' throws.
    ''' </summary>
    Private Sub i2TabNumeroV()
        Dim ConnectionString As String = "Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;"
        Dim ConnessioneM As New MySqlConnection(ConnectionString)
        Dim interrogazioneM As String
        Dim comando As MySqlCommand
        Dim leggitore As MySqlDataReader
        Dim nome As Object
        Dim da As MySqlDataAdapter
        Try
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            interrogazioneM = "SELECT count(*) FROM TABNumeroV"
            comando = New MySqlCommand(interrogazioneM, ConnessioneM)
            leggitore = comando.ExecuteReader()
            leggitore.Read()
            nome = leggitore.Item(0)
            leggitore.Close()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        Catch ex As Exception
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            ' Runs only after the probe failed. If the table exists but the probe threw for
            ' another reason, this CREATE throws too and escapes the routine.
            interrogazioneM = "create table TABNumeroV (ID int primary key, NumeroV int)"
            Dim cmd As New MySqlCommand(interrogazioneM, ConnessioneM)
            da = cmd.ExecuteScalar()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates the Allarme table when its count(*) probe throws, then builds today's date as a
    ''' day/month/year string.
    ''' </summary>
    Private Sub i2TabAllarme()
        Dim ConnectionString As String = "Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;"
        Dim ConnessioneM As New MySqlConnection(ConnectionString)
        Dim interrogazioneM As String
        Dim comando As MySqlCommand
        Dim leggitore As MySqlDataReader
        Dim nome As Object
        Dim da As MySqlDataAdapter
        Dim giorno As String
        Dim mese As String
        Dim anno As String
        Dim data1 As String
        Try
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            interrogazioneM = "SELECT count(*) FROM Allarme"
            comando = New MySqlCommand(interrogazioneM, ConnessioneM)
            leggitore = comando.ExecuteReader()
            leggitore.Read()
            nome = leggitore.Item(0)
            leggitore.Close()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        Catch ex As Exception
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            ' Ora1, Min1 and OK default to 0, so inserts may leave them out. Data1 is a DATE
            ' column and Descrizione is free text.
            interrogazioneM = "create table Allarme (ID int primary key,Data1 Date ,Ora1 int default 0,Min1 int default 0,Descrizione TEXT, OK int default 0)"
            Dim cmd As New MySqlCommand(interrogazioneM, ConnessioneM)
            da = cmd.ExecuteScalar()
            'segna data
            giorno = DateTime.Today.Day
            ' Int converts the day text back to a number. Single digits get a leading zero, so day
            ' 5 becomes "05" while day 15 stays "15".
            If Int(giorno) < 10 Then
                giorno = "0" & giorno
            End If
            mese = DateTime.Today.Month
            ' Months are padded the same way: month 3 becomes "03" and month 11 stays "11".
            If Int(mese) < 10 Then
                mese = "0" & mese
            End If
            anno = DateTime.Today.Year
            ' The result has the form dd/mm/yyyy, with the year left at its four digits.
            data1 = giorno & "/" & mese & "/" & anno

            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates TABAGG, holding an ID, a URL as text and a name of up to 255 characters, when its
    ''' count(*) probe throws.
    ''' </summary>
    Private Sub i2TabAGG()
        Dim ConnectionString As String = "Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;"
        Dim ConnessioneM As New MySqlConnection(ConnectionString)
        Dim interrogazioneM As String
        Dim comando As MySqlCommand
        Dim leggitore As MySqlDataReader
        Dim nome As Object
        Dim da As MySqlDataAdapter
        Try
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            interrogazioneM = "SELECT count(*) FROM TABAGG"
            comando = New MySqlCommand(interrogazioneM, ConnessioneM)
            leggitore = comando.ExecuteReader()
            leggitore.Read()
            nome = leggitore.Item(0)
            leggitore.Close()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        Catch ex As Exception
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            ' ID is a plain primary key with no auto-increment, so each row must be given its own
            ' ID.
            interrogazioneM = "create table TABAGG (ID int primary key ,URL TEXT, Nome VARCHAR(255))"
            Dim cmd As New MySqlCommand(interrogazioneM, ConnessioneM)
            da = cmd.ExecuteScalar()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates ReteOnLine when its count(*) probe throws. The table holds a numeric code plus name,
    ''' password and local-name text columns.
    ''' </summary>
    Private Sub i2TabReteOnLine()
        Dim ConnectionString As String = "Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;"
        Dim ConnessioneM As New MySqlConnection(ConnectionString)
        Dim interrogazioneM As String
        Dim comando As MySqlCommand
        Dim leggitore As MySqlDataReader
        Dim nome As Object
        Dim da As MySqlDataAdapter
        Try
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            interrogazioneM = "SELECT count(*) FROM ReteOnLine"
            comando = New MySqlCommand(interrogazioneM, ConnessioneM)
            leggitore = comando.ExecuteReader()
            leggitore.Read()
            nome = leggitore.Item(0)
            leggitore.Close()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        Catch ex As Exception
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            ' All text columns here are VARCHAR(255), so longer values are cut or rejected
            ' according to the server's SQL mode.
            interrogazioneM = "create table ReteOnLine (ID int primary key ,CODICE int ,Nome VARCHAR(255), PasswordX VARCHAR(255), NomeLocale VARCHAR(255))"
            Dim cmd As New MySqlCommand(interrogazioneM, ConnessioneM)
            da = cmd.ExecuteScalar()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds the NumeroRBis column to FattureR when counting that column throws. A missing column
    ''' makes MySQL reject the query as referring to an unknown column.
    ''' </summary>
    Private Sub i2TabFattureR3()
        Dim ConnectionString As String = "Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;"
        Dim ConnessioneM As New MySqlConnection(ConnectionString)
        Dim interrogazioneM As String
        Dim comando As MySqlCommand
        Dim leggitore As MySqlDataReader
        Dim nome As Object
        Dim da As MySqlDataAdapter
        Try
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            ' count(column) fails for a missing column but succeeds on an existing one whatever
            ' its values. This makes it a per-column existence probe.
            interrogazioneM = "SELECT count(NumeroRBis) FROM FattureR"
            comando = New MySqlCommand(interrogazioneM, ConnessioneM)
            leggitore = comando.ExecuteReader()
            leggitore.Read()
            nome = leggitore.Item(0)
            leggitore.Close()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        Catch ex As Exception
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            ' FattureR itself must exist. If it does not, this ALTER throws out of the Catch as
            ' well. Existing rows get NULL in the new column.
            interrogazioneM = "alter table FattureR add column NumeroRBis VARCHAR(255)"
            Dim cmd As New MySqlCommand(interrogazioneM, ConnessioneM)
            da = cmd.ExecuteScalar()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds the integer NumeroR column to FattureR when counting that column throws. It uses the
    ''' same probe pattern as the NumeroRBis routine above.
    ''' </summary>
    Private Sub i2TabFattureR2()
        Dim ConnectionString As String = "Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;"
        Dim ConnessioneM As New MySqlConnection(ConnectionString)
        Dim interrogazioneM As String
        Dim comando As MySqlCommand
        Dim leggitore As MySqlDataReader
        Dim nome As Object
        Dim da As MySqlDataAdapter
        Try
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            interrogazioneM = "SELECT count(NumeroR) FROM FattureR"
            comando = New MySqlCommand(interrogazioneM, ConnessioneM)
            leggitore = comando.ExecuteReader()
            leggitore.Read()
            nome = leggitore.Item(0)
            leggitore.Close()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        Catch ex As Exception
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            ' The default 0 is applied to rows already in FattureR as the column is added, so
            ' NumeroR is never NULL for them.
            interrogazioneM = "alter table FattureR add column NumeroR int default 0"
            Dim cmd As New MySqlCommand(interrogazioneM, ConnessioneM)
            da = cmd.ExecuteScalar()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates the tax receipt tables. Only RicevuteFiscali is checked. The three companion tables
    ''' are created without their own check, in this order. If one of them already exists, its
    ''' CREATE throws out of the Catch and the tables after it are not created.
    ''' </summary>
    Private Sub i2TabRicFisc()
        Dim ConnectionString As String = "Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;"
        Dim ConnessioneM As New MySqlConnection(ConnectionString)
        Dim interrogazioneM As String
        Dim comando As MySqlCommand
        Dim leggitore As MySqlDataReader
        Dim nome As Object
        Dim cmd3 As MySqlCommand
        Dim da3 As MySqlDataAdapter
        Dim cmd4 As MySqlCommand
        Dim da4 As MySqlDataAdapter
        Dim cmd5 As MySqlCommand
        Dim da5 As MySqlDataAdapter
        Dim da6 As MySqlDataAdapter
        Try
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            interrogazioneM = "SELECT count(*) FROM RicevuteFiscali"
            comando = New MySqlCommand(interrogazioneM, ConnessioneM)
            leggitore = comando.ExecuteReader()
            leggitore.Read()
            nome = leggitore.Item(0)
            leggitore.Close()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        Catch ex As Exception
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            ' Unlike most tables here, ID is AUTO_INCREMENT, so inserts can omit it and MySQL
            ' assigns the next number.
            interrogazioneM = "create table RicevuteFiscali (ID INTEGER NOT NULL AUTO_INCREMENT primary key ,Numero int, Giorno int,"
            interrogazioneM = interrogazioneM + " Mese int, Anno int, Pagamento VARCHAR(255), ST int, SIN int,"
            interrogazioneM = interrogazioneM + " SIM int, ARTIVA VARCHAR(50), Numerazione VARCHAR(50))"
            Dim cmd As New MySqlCommand(interrogazioneM, ConnessioneM)
            da3 = cmd.ExecuteScalar()

            ' Fattura is the primary key, so this table holds at most one customer row per Fattura
            ' value.
            interrogazioneM = "create table ClienteRicevutaFiscale (Fattura int primary key ,RagSociale VARCHAR(255),Cognome VARCHAR(255),"
            interrogazioneM = interrogazioneM + "Nome VARCHAR(255),Città VARCHAR(255),Via VARCHAR(255),N VARCHAR(255),"
            interrogazioneM = interrogazioneM + "CAP VARCHAR(255),Piva VARCHAR(255),CF VARCHAR(255),Stato VARCHAR(255),Provincia VARCHAR(255),Intestazione VARCHAR(255))"
            cmd3 = New MySqlCommand(interrogazioneM, ConnessioneM)
            da4 = cmd3.ExecuteScalar()
            ' This table has its own auto-increment ID, so many rows may share one Fattura value.
            ' PrezzoUni and Sconto keep two decimals, and AliquotaIVA keeps four.
            interrogazioneM = "create table ContenutoRicevutaFiscale (ID INTEGER NOT NULL AUTO_INCREMENT primary key ,Fattura int,Descrizione VARCHAR(255),"
            interrogazioneM = interrogazioneM + "Un VARCHAR(255),Quantità int,PrezzoUni double(19,2),AliquotaIVA double(19,4),"
            interrogazioneM = interrogazioneM + "Sconto double(19,2),CODICE VARCHAR(255))"
            cmd4 = New MySqlCommand(interrogazioneM, ConnessioneM)
            da5 = cmd4.ExecuteScalar()

            ' This table has no primary key or unique constraint, so several rows with the same
            ' Fattura value are accepted.
            interrogazioneM = "create table IntestazioneRicevutaFiscale (Fattura int,Nome VARCHAR(255),"
            interrogazioneM = interrogazioneM + "Via VARCHAR(255),N VARCHAR(255),CAP VARCHAR(255),Citta VARCHAR(255),"
            interrogazioneM = interrogazioneM + "Stato VARCHAR(255),Piva VARCHAR(255),CF VARCHAR(255),Reg VARCHAR(255),Logo VARCHAR(255))"
            cmd5 = New MySqlCommand(interrogazioneM, ConnessioneM)
            da6 = cmd5.ExecuteScalar()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        Finally
            ' Dispose runs on every path, including when one of the CREATE statements throws and
            ' the exception leaves the routine.
            ConnessioneM.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Creates FattureR and its three companion tables when the count(*) probe on FattureR throws.
    ''' The companion tables are created in order without their own checks, so an existing one stops
    ''' the rest. The Finally disposes the connection either way.
    ''' </summary>
    Private Sub i2TabFattureR()
        Dim ConnectionString As String = "Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;"
        Dim ConnessioneM As New MySqlConnection(ConnectionString)
        Dim interrogazioneM As String
        Dim comando As MySqlCommand
        Dim leggitore As MySqlDataReader
        Dim nome As Object
        Dim cmd3 As MySqlCommand
        Dim da3 As MySqlDataAdapter
        Dim cmd4 As MySqlCommand
        Dim da4 As MySqlDataAdapter
        Dim cmd5 As MySqlCommand
        Dim da5 As MySqlDataAdapter
        Dim da6 As MySqlDataAdapter
        Try
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            interrogazioneM = "SELECT count(*) FROM FattureR"
            comando = New MySqlCommand(interrogazioneM, ConnessioneM)
            leggitore = comando.ExecuteReader()
            leggitore.Read()
            nome = leggitore.Item(0)
            leggitore.Close()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        Catch ex As Exception
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            ' FattureR has the same columns as RicevuteFiscali. NumeroR and NumeroRBis are not
            ' included and are added later by the two ALTER routines above.
            interrogazioneM = "create table FattureR (ID INTEGER NOT NULL AUTO_INCREMENT primary key ,Numero int, Giorno int,"
            interrogazioneM = interrogazioneM + " Mese int, Anno int, Pagamento VARCHAR(255), ST int, SIN int,"
            interrogazioneM = interrogazioneM + " SIM int, ARTIVA VARCHAR(50), Numerazione VARCHAR(50))"
            Dim cmd As New MySqlCommand(interrogazioneM, ConnessioneM)
            da3 = cmd.ExecuteScalar()

            ' Fattura is the primary key here, allowing one customer row per Fattura value.
            interrogazioneM = "create table ClienteFatturaR (Fattura int primary key ,RagSociale VARCHAR(255),Cognome VARCHAR(255),"
            interrogazioneM = interrogazioneM + "Nome VARCHAR(255),Città VARCHAR(255),Via VARCHAR(255),N VARCHAR(255),"
            interrogazioneM = interrogazioneM + "CAP VARCHAR(255),Piva VARCHAR(255),CF VARCHAR(255),Stato VARCHAR(255),Provincia VARCHAR(255),Intestazione VARCHAR(255))"
            cmd3 = New MySqlCommand(interrogazioneM, ConnessioneM)
            da4 = cmd3.ExecuteScalar()
            ' The auto-increment ID allows several content rows per Fattura. Prices and discounts
            ' keep two decimals, and the rate keeps four.
            interrogazioneM = "create table ContenutoFatturaR (ID INTEGER NOT NULL AUTO_INCREMENT primary key ,Fattura int,Descrizione VARCHAR(255),"
            interrogazioneM = interrogazioneM + "Un VARCHAR(255),Quantità int,PrezzoUni Double(19,2),AliquotaIVA double(19,4),"
            interrogazioneM = interrogazioneM + "Sconto Double(19,2),CODICE VARCHAR(255))"
            cmd4 = New MySqlCommand(interrogazioneM, ConnessioneM)
            da5 = cmd4.ExecuteScalar()

            ' This table has no key, so duplicate Fattura rows are allowed.
            interrogazioneM = "create table IntestazioneFatturaR (Fattura int,Nome VARCHAR(255),"
            interrogazioneM = interrogazioneM + "Via VARCHAR(255),N VARCHAR(255),CAP VARCHAR(255),Citta VARCHAR(255),"
            interrogazioneM = interrogazioneM + "Stato VARCHAR(255),Piva VARCHAR(255),CF VARCHAR(255),Reg VARCHAR(255),Logo VARCHAR(255))"
            cmd5 = New MySqlCommand(interrogazioneM, ConnessioneM)
            da6 = cmd5.ExecuteScalar()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        Finally
            ' The connection is released whether the probe succeeds, the creation completes, or a
            ' CREATE throws.
            ConnessioneM.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Adds the Confermato column to Ordinazioni when counting that column throws. Ordinazioni
    ''' itself must already exist for the ALTER to succeed.
    ''' </summary>
    Private Sub i2TabOrdinazioni()
        Dim ConnectionString As String = "Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;"
        Dim ConnessioneM As New MySqlConnection(ConnectionString)
        Dim interrogazioneM As String
        Dim comando As MySqlCommand
        Dim leggitore As MySqlDataReader
        Dim nome As Object
        Dim cmd As MySqlCommand
        Dim da As MySqlDataAdapter
        Try
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            interrogazioneM = "SELECT count(Confermato) FROM Ordinazioni"
            comando = New MySqlCommand(interrogazioneM, ConnessioneM)
            leggitore = comando.ExecuteReader()
            leggitore.Read()
            nome = leggitore.Item(0)
            leggitore.Close()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        Catch ex As Exception
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            ' Because of the default, rows already in Ordinazioni receive 'NO' as the column is
            ' added, as do later inserts that omit it.
            interrogazioneM = "alter table Ordinazioni add column Confermato VARCHAR(255) default 'NO'"
            cmd = New MySqlCommand(interrogazioneM, ConnessioneM)
            da = cmd.ExecuteScalar()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds the NomeMerce column to Fornitori when counting that column throws. If Fornitori is
    ''' missing, the ALTER throws out of the routine as well.
    ''' </summary>
    Private Sub i2TabFornitori()
        Dim ConnectionString As String = "Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;"
        Dim ConnessioneM As New MySqlConnection(ConnectionString)
        Dim interrogazioneM As String
        Dim comando As MySqlCommand
        Dim leggitore As MySqlDataReader
        Dim nome As Object
        Dim cmd As MySqlCommand
        Dim da As MySqlDataAdapter
        Try
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            interrogazioneM = "SELECT count(NomeMerce) FROM Fornitori"
            comando = New MySqlCommand(interrogazioneM, ConnessioneM)
            leggitore = comando.ExecuteReader()
            leggitore.Read()
            nome = leggitore.Item(0)
            leggitore.Close()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        Catch ex As Exception
            If ConnessioneM.State = ConnectionState.Closed Then
                ConnessioneM.Open()
            End If
            ' No default is given, so existing supplier rows get NULL in NomeMerce until it is
            ' set.
            interrogazioneM = "alter table Fornitori add column NomeMerce VARCHAR(255)"
            cmd = New MySqlCommand(interrogazioneM, ConnessioneM)
            da = cmd.ExecuteScalar()
            If ConnessioneM.State = ConnectionState.Open Then
                ConnessioneM.Close()
            End If
        End Try
    End Sub
End Class
