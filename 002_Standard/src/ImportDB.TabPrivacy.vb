' Each method makes sure one MySQL table or column exists. It runs a probe query, and if that
' query throws, the Catch block creates the table or adds the column. Every method builds its own
' connection from the address, database, user and password text boxes of Principale. It opens the
' connection only when it is closed and closes it at the end of either path, so no connection is
' shared between methods. The probe's result is thrown away: only whether the query raises an
' exception decides which path runs. i2TabFattureR2 and i2TabFattureR3 alter FattureR, so
' i2TabFattureR must have created that table before they run.
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop

Partial Public Class ImportDB
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes sure TabPrivacy exists. The count query fails when the table is missing, and the Catch
    ''' block then creates it with an integer ID primary key and a text DPS column.
    ''' </summary>
    Private Sub i2TabPrivacy()
        Dim Sql As String
        ' The connection string is rebuilt from the current text of the Principale text boxes on
        ' every call, so edits made there take effect on the next call of any method here. The
        ' 30-second Connect Timeout limits how long Open can block before it throws.
        Dim ConnessioneERP As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try

            ' A newly constructed MySqlConnection starts Closed, so this Open always runs on the
            ' Try path.
            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If
            ' The probe works because selecting from a table that does not exist makes MySQL raise
            ' an error. That error moves control to the Catch block. Any other failure, such as a
            ' refused connection, lands there too.
            Sql = "SELECT count(*) FROM TabPrivacy"
            Dim Cmd As MySqlCommand
            Cmd = New MySqlCommand(Sql, ConnessioneERP)
            Dim Lettore As MySqlDataReader
            Lettore = Cmd.ExecuteReader
            ' count(*) always returns exactly one row, so Read succeeds even on an empty table.
            ' The value read is then 0.
            Lettore.Read()
            Dim contatore As Object
            contatore = Lettore(0)
            ' MySqlConnection allows only one open reader at a time, so the reader is closed
            ' before the connection is closed or reused.
            Lettore.Close()

            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        Catch ex As Exception

            ' If the probe failed after Open, the connection is still open and is reused as it is.
            ' If Open itself failed, Open is tried again here, and nothing catches an exception it
            ' raises.
            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If
            ' These Utente reads run before the CREATE TABLE. If Utente is missing or any of these
            ' reads throws, the exception leaves the method and TabPrivacy is not created.
            Sql = "SELECT count(*) FROM Utente"
            Dim LettoreX As MySqlDataReader
            Dim CmdX As MySqlCommand
            CmdX = New MySqlCommand(Sql, ConnessioneERP)
            LettoreX = CmdX.ExecuteReader
            LettoreX.Read()
            Dim contatoreX As Object
            contatoreX = LettoreX(0)
            LettoreX.Close()
            If contatoreX > 0 Then
                Sql = "SELECT ID,password FROM Utente"
                Dim Cmd22 As MySqlCommand
                Cmd22 = New MySqlCommand(Sql, ConnessioneERP)
                Dim Lettore2 As MySqlDataReader
                Lettore2 = Cmd22.ExecuteReader
                Dim ConterId As Integer
                Dim Cx As Integer
                Dim PasswordTOT As String
                Dim Passw As String
                For Cx = 0 To contatoreX - 1
                    Lettore2.Read()
                    ConterId = Lettore2(0)
                    PasswordTOT = Lettore2(1).ToString()
                    Passw = ""
                    For np As Integer = 0 To PasswordTOT.Length - 1
                        Dim Ax As Object = Asc(PasswordTOT.Substring(np, 1)).ToString()
                        Dim Punto As String = ""
                        Dim Inc As Integer = 4
                        If Ax + Inc > 255 Then
                            Ax = Ax - 255
                        End If
                        Punto = Chr(Ax + Inc).ToString
                        Passw = Passw & Punto
                    Next
                Next
                Lettore2.Close()
            End If
            ' Reached on any probe failure, not only when the table is missing. If TabPrivacy does
            ' exist, this CREATE fails and its exception propagates to the caller.
            Sql = "create table TabPrivacy (ID int primary key, DPS text)"
            Dim CmdXX As New MySqlCommand(Sql, ConnessioneERP)
            Dim Ad As MySqlDataAdapter
            ' ExecuteScalar is used only to send the DDL statement. CREATE TABLE returns no result
            ' set, so the returned value carries no data.
            Ad = CmdXX.ExecuteScalar
            ' Closing here, inside the Catch block, returns the connection on the recovery path.
            ' The Try path closes it separately.
            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Applies the same probe-then-create pattern to TABNumeroV, which holds an integer ID primary
    ''' key and an integer NumeroV column.
    ''' </summary>
    Private Sub i2TabNumeroV()
        Dim Sql As String
        Dim ConnessioneERP As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try

            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If
            ' Only the success or failure of this query matters. The count stored in contatore is
            ' never read.
            Sql = "SELECT count(*) FROM TABNumeroV"
            Dim Cmd As MySqlCommand
            Cmd = New MySqlCommand(Sql, ConnessioneERP)
            Dim Lettore As MySqlDataReader
            Lettore = Cmd.ExecuteReader
            Lettore.Read()
            Dim contatore As Object
            contatore = Lettore(0)
            Lettore.Close()

            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        Catch ex As Exception

            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If
            ' Any exception from this CREATE, for example because the probe failed for a reason
            ' other than a missing table, is not caught and reaches the caller.
            Sql = "create table TABNumeroV (ID int primary key, NumeroV int)"
            Dim CmdXX As New MySqlCommand(Sql, ConnessioneERP)
            Dim Ad As MySqlDataAdapter
            Ad = CmdXX.ExecuteScalar
            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Makes sure the Allarme table exists, using the same probe and create-on-failure steps as the
    ''' other methods.
    ''' </summary>
    Private Sub i2TabAllarme()
        Dim Sql As String
        Dim ConnessioneERP As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try

            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If
            Sql = "SELECT count(*) FROM Allarme"
            Dim Cmd As MySqlCommand
            Cmd = New MySqlCommand(Sql, ConnessioneERP)
            Dim Lettore As MySqlDataReader
            Lettore = Cmd.ExecuteReader
            Lettore.Read()
            Dim contatore As Object
            contatore = Lettore(0)
            Lettore.Close()

            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        Catch ex As Exception

            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If
            ' Ora1, Min1 and OK default to 0, so rows inserted without them hold 0 rather than
            ' NULL. Data1 is a DATE with no default, so it stays NULL when omitted.
            Sql = "create table Allarme (ID int primary key,Data1 Date ,Ora1 int default 0,Min1 int default 0,Descrizione TEXT, OK int default 0)"
            Dim CmdXX As New MySqlCommand(Sql, ConnessioneERP)
            Dim Ad As MySqlDataAdapter
            Ad = CmdXX.ExecuteScalar
            Dim giorno As String
            giorno = Date.Today.Day
            If Int(giorno) < 10 Then
                giorno = "0" & giorno
            End If
            Dim mese As String
            mese = Date.Today.Month
            If Int(mese) < 10 Then
                mese = "0" & mese
            End If
            Dim anno As String
            anno = Date.Today.Year
            Dim data As String
            data = "" & giorno & "/" & mese & "/" & anno & ""
            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Makes sure TABAGG exists: it probes with a row count and creates the table when the probe
    ''' throws.
    ''' </summary>
    Private Sub i2TabAGG()
        Dim Sql As String
        Dim ConnessioneERP As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try

            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If
            Sql = "SELECT count(*) FROM TABAGG"
            Dim Cmd As MySqlCommand
            Cmd = New MySqlCommand(Sql, ConnessioneERP)
            Dim Lettore As MySqlDataReader
            Lettore = Cmd.ExecuteReader
            Lettore.Read()
            Dim contatore As Object
            contatore = Lettore(0)
            Lettore.Close()

            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        Catch ex As Exception

            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If
            ' URL is TEXT, so its length is not capped at 255 the way Nome is. ID has no
            ' AUTO_INCREMENT, so callers must supply a unique value on every insert.
            Sql = "create table TABAGG (ID int primary key ,URL TEXT, Nome VARCHAR(255))"
            Dim CmdXX As New MySqlCommand(Sql, ConnessioneERP)
            Dim Ad As MySqlDataAdapter
            Ad = CmdXX.ExecuteScalar
            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Makes sure ReteOnLine exists, using the same probe-then-create steps.
    ''' </summary>
    Private Sub i2TabReteOnLine()
        Dim Sql As String
        Dim ConnessioneERP As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try

            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If
            Sql = "SELECT count(*) FROM ReteOnLine"
            Dim Cmd As MySqlCommand
            Cmd = New MySqlCommand(Sql, ConnessioneERP)
            Dim Lettore As MySqlDataReader
            Lettore = Cmd.ExecuteReader
            Lettore.Read()
            Dim contatore As Object
            contatore = Lettore(0)
            Lettore.Close()

            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        Catch ex As Exception

            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If
            ' ID is a plain integer primary key with no AUTO_INCREMENT, so inserting a duplicate
            ' ID fails. CODICE carries no uniqueness rule.
            Sql = "create table ReteOnLine (ID int primary key ,CODICE int ,Nome VARCHAR(255), PasswordX VARCHAR(255), NomeLocale VARCHAR(255))"
            Dim CmdXX As New MySqlCommand(Sql, ConnessioneERP)
            Dim Ad As MySqlDataAdapter
            Ad = CmdXX.ExecuteScalar
            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Checks for a column rather than a table. Naming NumeroRBis inside count() makes the query
    ''' fail when FattureR lacks that column, and the Catch block then adds it.
    ''' </summary>
    Private Sub i2TabFattureR3()
        Dim Sql As String
        Dim ConnessioneERP As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try

            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If
            ' count(column) counts only non-NULL values. For example, a table with 3 rows where
            ' one has NumeroRBis set gives 1. The number is discarded either way.
            Sql = "SELECT count(NumeroRBis) FROM FattureR"
            Dim Cmd As MySqlCommand
            Cmd = New MySqlCommand(Sql, ConnessioneERP)
            Dim Lettore As MySqlDataReader
            Lettore = Cmd.ExecuteReader
            Lettore.Read()
            Dim contatore As Object
            contatore = Lettore(0)
            Lettore.Close()

            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        Catch ex As Exception

            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If
            ' This needs FattureR to exist already. Otherwise the ALTER throws out of the method.
            ' Existing rows get NULL in the new column because no default is given.
            Sql = "alter table FattureR add column NumeroRBis VARCHAR(255)"
            Dim CmdXX As New MySqlCommand(Sql, ConnessioneERP)
            Dim Ad As MySqlDataAdapter
            Ad = CmdXX.ExecuteScalar
            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Adds the NumeroR column to FattureR when probing for it fails. This is the same column check
    ''' used for NumeroRBis.
    ''' </summary>
    Private Sub i2TabFattureR2()
        Dim Sql As String
        Dim ConnessioneERP As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try

            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If
            ' The query raises an unknown-column error when NumeroR is absent. The same error
            ' appears when FattureR itself is missing, and then the ALTER below fails as well.
            Sql = "SELECT count(NumeroR) FROM FattureR"
            Dim Cmd As MySqlCommand
            Cmd = New MySqlCommand(Sql, ConnessioneERP)
            Dim Lettore As MySqlDataReader
            Lettore = Cmd.ExecuteReader
            Lettore.Read()
            Dim contatore As Object
            contatore = Lettore(0)
            Lettore.Close()

            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        Catch ex As Exception

            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If
            ' Because of default 0, rows already in FattureR are filled with 0 when the column is
            ' added, instead of NULL.
            Sql = "alter table FattureR add column NumeroR int default 0"
            Dim CmdXX As New MySqlCommand(Sql, ConnessioneERP)
            Dim Ad As MySqlDataAdapter
            Ad = CmdXX.ExecuteScalar
            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Makes sure the RicevuteFiscali group of four tables exists. Only RicevuteFiscali is probed,
    ''' and the other three are created only in the same Catch run.
    ''' </summary>
    Private Sub i2TabRicFisc()
        Dim Sql As String
        Dim ConnessioneERP As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try

            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If
            ' Only RicevuteFiscali is checked. If a later CREATE below fails after this table was
            ' made, the next call finds RicevuteFiscali and skips the rest.
            Sql = "SELECT count(*) FROM RicevuteFiscali"
            Dim Cmd As MySqlCommand
            Cmd = New MySqlCommand(Sql, ConnessioneERP)
            Dim Lettore As MySqlDataReader
            Lettore = Cmd.ExecuteReader
            Lettore.Read()
            Dim contatore As Object
            contatore = Lettore(0)
            Lettore.Close()

            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        Catch ex As Exception

            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If
            ' ID is AUTO_INCREMENT, so inserts can leave it out. This column list is the same one
            ' i2TabFattureR uses for FattureR.
            Sql = "create table RicevuteFiscali (ID INTEGER NOT NULL AUTO_INCREMENT primary key ,Numero int, Giorno int,"
            Sql = Sql + " Mese int, Anno int, Pagamento VARCHAR(255), ST int, SIN int,"
            Sql = Sql + " SIM int, ARTIVA VARCHAR(50), Numerazione VARCHAR(50))"
            Dim CmdXX As New MySqlCommand(Sql, ConnessioneERP)
            Dim AdXX As MySqlDataAdapter
            AdXX = CmdXX.ExecuteScalar

            ' Fattura is the primary key, so this table holds at most one row per Fattura value.
            ' Inserting a second row for the same value fails.
            Sql = "create table ClienteRicevutaFiscale (Fattura int primary key ,RagSociale VARCHAR(255),Cognome VARCHAR(255),"
            Sql = Sql + "Nome VARCHAR(255),Città VARCHAR(255),Via VARCHAR(255),N VARCHAR(255),"
            Sql = Sql + "CAP VARCHAR(255),Piva VARCHAR(255),CF VARCHAR(255),Stato VARCHAR(255),Provincia VARCHAR(255),Intestazione VARCHAR(255))"
            Dim CmdXXX As New MySqlCommand(Sql, ConnessioneERP)
            Dim AdXXX As MySqlDataAdapter
            AdXXX = CmdXXX.ExecuteScalar

            ' Many rows can share one Fattura value, because each row gets its own auto-increment
            ' ID. PrezzoUni and Sconto keep 2 decimal places and AliquotaIVA keeps 4.
            Sql = "create table ContenutoRicevutaFiscale (ID INTEGER NOT NULL AUTO_INCREMENT primary key ,Fattura int,Descrizione VARCHAR(255),"
            Sql = Sql + "Un VARCHAR(255),Quantità int,PrezzoUni double(19,2),AliquotaIVA double(19,4),"
            Sql = Sql + "Sconto double(19,2),CODICE VARCHAR(255))"
            Dim CmdXXXX As New MySqlCommand(Sql, ConnessioneERP)
            Dim AdXXXX As MySqlDataAdapter
            AdXXXX = CmdXXXX.ExecuteScalar

            ' This table has no primary key, so duplicate rows for the same Fattura are accepted.
            ' Its city column is spelled Citta, while ClienteRicevutaFiscale uses Città.
            Sql = "create table IntestazioneRicevutaFiscale (Fattura int,Nome VARCHAR(255),"
            Sql = Sql + "Via VARCHAR(255),N VARCHAR(255),CAP VARCHAR(255),Citta VARCHAR(255),"
            Sql = Sql + "Stato VARCHAR(255),Piva VARCHAR(255),CF VARCHAR(255),Reg VARCHAR(255),Logo VARCHAR(255))"
            Dim CmdXXXXX As New MySqlCommand(Sql, ConnessioneERP)
            Dim AdXXXXX As MySqlDataAdapter
            AdXXXXX = CmdXXXXX.ExecuteScalar

            ' Reached only when all four CREATE statements succeed. If one throws, the connection
            ' is left to the Finally block below.
            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        Finally
            ' Runs on every exit, including when an exception escapes the Catch block, so the
            ' connection is released in that case too.
            ConnessioneERP.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure FattureR and its three companion tables exist, using the same layout as the
    ''' RicevuteFiscali group.
    ''' </summary>
    Private Sub i2TabFattureR()
        Dim Sql As String
        Dim ConnessioneERP As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try

            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If
            ' This table must exist before i2TabFattureR2 and i2TabFattureR3 run, because they
            ' alter it and do not create it.
            Sql = "SELECT count(*) FROM FattureR"
            Dim Cmd As MySqlCommand
            Cmd = New MySqlCommand(Sql, ConnessioneERP)
            Dim Lettore As MySqlDataReader
            Lettore = Cmd.ExecuteReader
            Lettore.Read()
            Dim contatore As Object
            contatore = Lettore(0)
            Lettore.Close()

            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        Catch ex As Exception

            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If
            ' The columns match RicevuteFiscali exactly, so any code that reads both must keep the
            ' two definitions in step when one of them changes.
            Sql = "create table FattureR (ID INTEGER NOT NULL AUTO_INCREMENT primary key ,Numero int, Giorno int,"
            Sql = Sql + " Mese int, Anno int, Pagamento VARCHAR(255), ST int, SIN int,"
            Sql = Sql + " SIM int, ARTIVA VARCHAR(50), Numerazione VARCHAR(50))"
            Dim CmdXX As New MySqlCommand(Sql, ConnessioneERP)
            Dim AdXX As MySqlDataAdapter
            AdXX = CmdXX.ExecuteScalar

            ' ClienteFatturaR spells its column Città, while IntestazioneFatturaR spells it Citta.
            ' Queries must use each table's own spelling.
            Sql = "create table ClienteFatturaR (Fattura int primary key ,RagSociale VARCHAR(255),Cognome VARCHAR(255),"
            Sql = Sql + "Nome VARCHAR(255),Città VARCHAR(255),Via VARCHAR(255),N VARCHAR(255),"
            Sql = Sql + "CAP VARCHAR(255),Piva VARCHAR(255),CF VARCHAR(255),Stato VARCHAR(255),Provincia VARCHAR(255),Intestazione VARCHAR(255))"
            Dim CmdXXX As New MySqlCommand(Sql, ConnessioneERP)
            Dim AdXXX As MySqlDataAdapter
            AdXXX = CmdXXX.ExecuteScalar

            ' Quantità is an int, so fractional quantities cannot be stored. Prices and discounts
            ' keep 2 decimal places and AliquotaIVA keeps 4.
            Sql = "create table ContenutoFatturaR (ID INTEGER NOT NULL AUTO_INCREMENT primary key ,Fattura int,Descrizione VARCHAR(255),"
            Sql = Sql + "Un VARCHAR(255),Quantità int,PrezzoUni Double(19,2),AliquotaIVA double(19,4),"
            Sql = Sql + "Sconto Double(19,2),CODICE VARCHAR(255))"
            Dim CmdXXXX As New MySqlCommand(Sql, ConnessioneERP)
            Dim AdXXXX As MySqlDataAdapter
            AdXXXX = CmdXXXX.ExecuteScalar

            ' There is no primary key here, so repeated inserts for one Fattura all stay in the
            ' table.
            Sql = "create table IntestazioneFatturaR (Fattura int,Nome VARCHAR(255),"
            Sql = Sql + "Via VARCHAR(255),N VARCHAR(255),CAP VARCHAR(255),Citta VARCHAR(255),"
            Sql = Sql + "Stato VARCHAR(255),Piva VARCHAR(255),CF VARCHAR(255),Reg VARCHAR(255),Logo VARCHAR(255))"
            Dim CmdXXXXX As New MySqlCommand(Sql, ConnessioneERP)
            Dim AdXXXXX As MySqlDataAdapter
            AdXXXXX = CmdXXXXX.ExecuteScalar

            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        Finally
            ' Disposing in Finally also covers an exception thrown by any of the four CREATE
            ' statements.
            ConnessioneERP.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Adds a Confermato column to Ordinazioni when probing for it fails. Ordinazioni itself is not
    ''' created here.
    ''' </summary>
    Private Sub i2TabOrdinazioni()
        Dim Sql As String
        Dim ConnessioneERP As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

        Try
            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If

            ' Naming Confermato in count() makes the query fail if the column is absent. That
            ' sends control to the Catch block.
            Sql = "SELECT count(Confermato) FROM Ordinazioni"
            Dim Cmd As MySqlCommand
            Cmd = New MySqlCommand(Sql, ConnessioneERP)
            Dim Lettore As MySqlDataReader
            Lettore = Cmd.ExecuteReader
            Lettore.Read()
            Dim contatore As Object
            contatore = Lettore(0)
            Lettore.Close()

            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If

        Catch ex As Exception
            If ConnessioneERP.State = ConnectionState.Closed Then
                ConnessioneERP.Open()
            End If

            ' default 'NO' fills existing rows, and later inserts that leave out Confermato, with
            ' 'NO'. If Ordinazioni is missing, this ALTER throws and the exception reaches the
            ' caller.
            Sql = "alter table Ordinazioni add column Confermato VARCHAR(255) default 'NO'"
            Dim CmdX As New MySqlCommand(Sql, ConnessioneERP)
            Dim Ad As MySqlDataAdapter
            ' ExecuteScalar just sends the ALTER statement. No row comes back from it.
            Ad = CmdX.ExecuteScalar

            If ConnessioneERP.State = ConnectionState.Open Then
                ConnessioneERP.Close()
            End If
        End Try
    End Sub

End Class
