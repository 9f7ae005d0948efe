' Schema upgrades for the MySQL database behind the form. Each method opens its own connection
' from the address, database, user and password text boxes. It then runs a count query that
' succeeds only if a given table or column already exists, and it treats any exception from that
' probe as the signal to create what is missing. When the probe succeeds, the method closes the
' connection and changes nothing, so an upgrade whose creation step completes is not repeated. The
' methods share no state apart from those text boxes and do not call each other; an exception
' raised inside a Catch branch reaches the caller after Finally disposes the connection.
Imports System.Windows.Forms
Imports Excel = Microsoft.Office.Interop.Excel ' add .net (Microsoft Excel 14.0 Object Library) reference
Imports MySql.Data.MySqlClient
Imports System.Globalization.CultureInfo
Imports System.Threading
Imports System.ServiceModel
Imports System.Linq
Imports TagliRif
Imports System.IO.Compression

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "Generiche"

#End Region

#Region "Blocco di Codice iTab"
    ' "iTab" appare su ogni blocco di codice eseguito una volta sola
    ' al Boot (se richiesta di una riatomizzazione da MenuPrincipale)
    ' o ad ogni Nuova Versione (se si è appena aggiornato)

    Private Sub iTabIvaFattureR()
        Dim mySqlConn As MySqlConnection
        ' The connection string is rebuilt from the text boxes on every call, so they must hold
        ' the right values before any of these methods runs; Connect Timeout=30 bounds the open
        ' attempt to 30 seconds.
        mySqlConn = New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Dim sql As String
        Dim cmd As MySqlCommand
        Dim reader As MySqlDataReader
        Dim dr As MySqlDataAdapter
        Dim x

        Try
            'Prova la connessione solo per testare se il campo esiste, con un count di un ID
            If mySqlConn.State = ConnectionState.Closed Then mySqlConn.Open()
            ' Any error here, including a failure to open the connection, sends control to the
            ' Catch branch; the count stored in x is not used on the success path.
            sql = "SELECT count(*) FROM IvaFattureR"
            cmd = New MySqlCommand(sql, mySqlConn)
            reader = cmd.ExecuteReader()
            reader.Read()
            x = reader(0)
            reader.Close()
            If mySqlConn.State = ConnectionState.Open Then mySqlConn.Close()
        Catch ex As Exception
            ' A failed query leaves the connection open, while a failed Open leaves it closed,
            ' which is why the state is checked before opening again.
            If mySqlConn.State = ConnectionState.Closed Then mySqlConn.Open()
            sql = "create table IvaFattureR (ID INTEGER NOT NULL AUTO_INCREMENT primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            cmd = New MySqlCommand(sql, mySqlConn)
            ' ExecuteScalar is used only to run the statement; a CREATE returns no value, so dr
            ' receives nothing useful.
            dr = cmd.ExecuteScalar
            ' The invoice count decides whether there is anything to backfill and then serves as
            ' the loop bound.
            sql = "SELECT count(*) FROM FattureR"
            cmd = New MySqlCommand(sql, mySqlConn)
            reader = cmd.ExecuteReader()
            reader.Read()
            x = reader(0)
            reader.Close()
            ' x is an untyped Object, so the comparison with 0 and the later x - 1 rely on late
            ' binding of the numeric count.
            If x > 0 Then
                sql = "SELECT ID,Giorno,Mese,Anno FROM FattureR"
                cmd = New MySqlCommand(sql, mySqlConn)
                reader = cmd.ExecuteReader()
                ' Rows are buffered into a DataTable so the live reader can be closed before the
                ' INSERTs run, because a MySqlDataReader keeps its connection busy while it is
                ' open.
                Dim righe As New DataTable
                righe.Load(reader)
                reader.Close()
                Dim riga As DataTableReader = righe.CreateDataReader()
                ' The loop runs x times, x being the earlier count, which matches the buffered
                ' rows when FattureR does not change between the two queries.
                For i As Integer = 0 To x - 1 Step 1
                    ' DateSerial takes year, month and day, so columns 3, 2 and 1 are Anno, Mese
                    ' and Giorno; out-of-range parts roll over (month 13 becomes January of the
                    ' next year), and a null field makes CInt throw.
                    riga.Read()
                    ' The date is built from the day, month and year, and compared with the
                    ' cutoff date below.
                    Dim DataSql As Date = DateSerial(CInt(riga(3)), CInt(riga(2)), CInt(riga(1)))
                    Dim DataCambioIva As Object = New Date(2011, 9, 17)
                    ' Invoices dated strictly before the cutoff receive 0,4,10,20 in IVA1 to IVA4,
                    ' and those on or after it receive 0,4,10,21; for example, an invoice dated on
                    ' the cutoff day itself gets 21.
                    If DataSql < DataCambioIva Then
                        ' The invoice ID is concatenated into the statement, so each invoice gets
                        ' exactly one IvaFattureR row per run of this branch.
                        sql = "INSERT INTO IvaFattureR (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & riga(0) & ",0,4,10,20)"
                    Else
                        sql = "INSERT INTO IvaFattureR (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & riga(0) & ",0,4,10,21)"
                    End If
                    cmd = New MySqlCommand(sql, mySqlConn)
                    dr = cmd.ExecuteScalar
                Next i
                reader.Close()
            End If
            If mySqlConn.State = ConnectionState.Open Then mySqlConn.Close()
        Finally
            ' Closing the reader here as well releases it when an exception leaves the method
            ' while a reader is still open, before the connection is disposed.
            If reader IsNot Nothing Then reader.Close()
            mySqlConn.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' This follows the same probe-then-create pattern as the previous method, but for Fatture and
    ''' IvaFatture, and it also creates OpzioniIva.
    ''' </summary>
    Private Sub iTabIvaFatture()
        Dim mySqlConn As MySqlConnection
        mySqlConn = New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Dim sql As String
        Dim cmd As MySqlCommand
        Dim reader As MySqlDataReader
        Dim dr As MySqlDataAdapter
        Dim x

        Try
            'Prova la connessione solo per testare se il campo esiste, con un count di un ID
            If mySqlConn.State = ConnectionState.Closed Then mySqlConn.Open()
            sql = "SELECT count(*) FROM IvaFatture"
            cmd = New MySqlCommand(sql, mySqlConn)
            reader = cmd.ExecuteReader()
            reader.Read()
            x = reader(0)
            reader.Close()
            If mySqlConn.State = ConnectionState.Open Then mySqlConn.Close()
        Catch ex As Exception
            If mySqlConn.State = ConnectionState.Closed Then mySqlConn.Open()
            ' OpzioniIva is created before IvaFatture, so if it already exists this CREATE raises
            ' an error and IvaFatture is neither created nor backfilled.
            sql = "create table OpzioniIva (ID int primary key,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            cmd = New MySqlCommand(sql, mySqlConn)
            dr = cmd.ExecuteScalar
            ' The single row with ID 0 holds 0,4,10,21, the same values that backfilled invoices
            ' on or after the cutoff receive.
            sql = "INSERT INTO OpzioniIva (ID,IVA1,IVA2,IVA3,IVA4) VALUES (0,0,4,10,21)"
            cmd = New MySqlCommand(sql, mySqlConn)
            dr = cmd.ExecuteScalar
            sql = "create table IvaFatture (ID INTEGER NOT NULL AUTO_INCREMENT primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            cmd = New MySqlCommand(sql, mySqlConn)
            dr = cmd.ExecuteScalar
            sql = "SELECT count(*) FROM Fatture"
            cmd = New MySqlCommand(sql, mySqlConn)
            reader = cmd.ExecuteReader()
            reader.Read()
            x = reader(0)
            reader.Close()
            If x > 0 Then
                sql = "SELECT ID,Giorno,Mese,Anno FROM Fatture"
                cmd = New MySqlCommand(sql, mySqlConn)
                reader = cmd.ExecuteReader()
                Dim righe As New DataTable
                righe.Load(reader)
                reader.Close()
                Dim riga As DataTableReader = righe.CreateDataReader()
                ' This loop has the same shape as the backfill above: the loop bound is the
                ' earlier count, and the cutoff comparison decides between 20 and 21 in IVA4.
                For i As Integer = 0 To x - 1 Step 1
                    riga.Read()
                    Dim DataSql As Date = DateSerial(CInt(riga(3)), CInt(riga(2)), CInt(riga(1)))
                    Dim DataCambioIva As Object = New Date(2011, 9, 17)
                    If DataSql < DataCambioIva Then
                        sql = "INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & riga(0) & ",0,4,10,20)"
                    Else
                        sql = "INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & riga(0) & ",0,4,10,21)"
                    End If
                    cmd = New MySqlCommand(sql, mySqlConn)
                    dr = cmd.ExecuteScalar
                Next i
                reader.Close()
            End If
            If mySqlConn.State = ConnectionState.Open Then mySqlConn.Close()
        Finally
            ' Unlike iTabIvaFattureR, Finally here closes no reader; each reader is closed right
            ' after use on the normal path.
            mySqlConn.Dispose()
        End Try

    End Sub

    Private Sub iTabMaterialeIVAconsigliata()
        Dim mySqlConn As MySqlConnection
        mySqlConn = New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Dim sql As String
        Dim cmd As MySqlCommand
        Dim reader As MySqlDataReader

        Dim x As Object
        Dim dr As MySqlDataAdapter

        Try
            'Prova la connessione solo per testare se il campo esiste, con un count di un ID
            If mySqlConn.State = ConnectionState.Closed Then mySqlConn.Open()
            ' count(IVAconsigliata) matters only for whether the column exists; a missing column
            ' makes the query fail.
            sql = "SELECT count(IVAconsigliata) FROM Materiale"
            cmd = New MySqlCommand(sql, mySqlConn)
            reader = cmd.ExecuteReader()
            reader.Read()
            x = reader(0)
            reader.Close()
            If mySqlConn.State = ConnectionState.Open Then mySqlConn.Close()
        Catch ex As Exception
            If mySqlConn.State = ConnectionState.Closed Then mySqlConn.Open()
            ' The column is added as text, and existing rows get NULL in it.
            sql = "alter table Materiale add column IVAconsigliata text"
            cmd = New MySqlCommand(sql, mySqlConn)
            dr = cmd.ExecuteScalar
            If mySqlConn.State = ConnectionState.Open Then mySqlConn.Close()
        Finally
            mySqlConn.Dispose()
        End Try
    End Sub

    Private Sub iTabStatCli()
        Dim mySqlConn As MySqlConnection
        mySqlConn = New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Dim sql As String
        Dim cmd As MySqlCommand
        Dim reader As MySqlDataReader

        Dim x As Object
        Dim dr As MySqlDataAdapter

        Try
            'Prova la connessione solo per testare se il campo esiste, con un count di un ID
            If mySqlConn.State = ConnectionState.Closed Then mySqlConn.Open()
            ' A missing StatCli table makes this count fail and triggers the CREATE below.
            sql = "SELECT count(*) FROM StatCli"
            cmd = New MySqlCommand(sql, mySqlConn)
            reader = cmd.ExecuteReader()
            reader.Read()
            x = reader(0)
            reader.Close()
            If mySqlConn.State = ConnectionState.Open Then mySqlConn.Close()
        Catch ex As Exception
            If mySqlConn.State = ConnectionState.Closed Then mySqlConn.Open()
            ' IDCliente, IDMerce and IDDipendente are plain ints with no key constraints, and
            ' NomeCli and NomeDip are kept as separate text copies next to them; Prezzo keeps four
            ' decimals.
            sql = "create table StatCli (ID INTEGER NOT NULL AUTO_INCREMENT primary key, IDCliente int,CodBar VARCHAR(255), Descrizione VARCHAR(255), Prezzo double(19,4), Data Date, Ora Time, Qta int, CH text, PAG text, IDMerce int, NomeCli VARCHAR(255), IDDipendente int, NomeDip VARCHAR(255))"
            cmd = New MySqlCommand(sql, mySqlConn)
            dr = cmd.ExecuteScalar
            If mySqlConn.State = ConnectionState.Open Then mySqlConn.Close()
        Finally
            mySqlConn.Dispose()
        End Try
    End Sub

    Private Sub iTabCodaStampaCodBar()
        ' Aggiunge la coda di 16 CodBar da stampare per la sezione Carico di Magazzino
        Dim mySqlConn As MySqlConnection
        mySqlConn = New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Dim sql As String
        Dim cmd As MySqlCommand
        Dim reader As MySqlDataReader

        Dim x As Object
        Dim dr, dr1 As MySqlDataAdapter

        Try
            'Prova la connessione solo per testare se il campo esiste, con un count di un ID
            If mySqlConn.State = ConnectionState.Closed Then mySqlConn.Open()
            ' Only TabCodaStampaCodBar is probed, although the Catch branch creates two tables.
            sql = "SELECT count(*) FROM TabCodaStampaCodBar"
            cmd = New MySqlCommand(sql, mySqlConn)
            reader = cmd.ExecuteReader()
            reader.Read()
            x = reader(0)
            reader.Close()
            If mySqlConn.State = ConnectionState.Open Then mySqlConn.Close()
        Catch ex As Exception
            ' TabCodaCaricoCodBar is created first, so if it already exists the error leaves the
            ' method and TabCodaStampaCodBar is not created.
            If mySqlConn.State = ConnectionState.Closed Then mySqlConn.Open()
            ' Questa riga è inutile alla lunga ridondante
            sql = "create table TabCodaCaricoCodBar (ID INTEGER NOT NULL AUTO_INCREMENT primary key, CODBAR VARCHAR(255), Modello VARCHAR(255), Colore VARCHAR(255), Prezzo double(19,2), Linea VARCHAR(255))"
            cmd = New MySqlCommand(sql, mySqlConn)
            dr = cmd.ExecuteScalar
            ' In questa riga Aggiungo le coordinate dei CodBar da stampare in pagine di 16 codici
            sql = "create table TabCodaStampaCodBar (ID INTEGER NOT NULL AUTO_INCREMENT primary key, CODBAR VARCHAR(255), Modello VARCHAR(255), Colore VARCHAR(255), Prezzo double(19,2), Linea VARCHAR(255),Pagina int, Riga int, Colonna int)"
            cmd = New MySqlCommand(sql, mySqlConn)
            dr1 = cmd.ExecuteScalar

            If mySqlConn.State = ConnectionState.Open Then mySqlConn.Close()
        Finally
            mySqlConn.Dispose()
        End Try
    End Sub

    Private Sub iTabMaterialeDistinct()
        ' Assieme alla Presenza nei Fornitori cerco di distinguere i codici simili per ogni Costruttore
        ' Lo inserisco in MerceDistinct
        Dim mySqlConn As MySqlConnection
        mySqlConn = New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Dim sql As String
        Dim cmd As MySqlCommand
        Dim reader As MySqlDataReader

        Dim x As Object
        Dim dr As MySqlDataAdapter

        Try
            'Prova la connessione solo per testare se il campo esiste, con un count di un ID
            If mySqlConn.State = ConnectionState.Closed Then mySqlConn.Open()
            ' A missing MerceDistinct column makes this count fail and starts the deduplication
            ' below.
            sql = "SELECT count(MerceDistinct) FROM Materiale"
            cmd = New MySqlCommand(sql, mySqlConn)
            reader = cmd.ExecuteReader()
            reader.Read()
            x = reader(0)
            reader.Close()
            If mySqlConn.State = ConnectionState.Open Then mySqlConn.Close()
        Catch ex As Exception
            ' rimuovere eventuale duplicati di Merce cancella solo gli elementi ID minori
            sql = "SELECT count(DISTINCT Merce) FROM Materiale"
            ' No Open precedes this query because the failed probe leaves the connection open;
            ' count(DISTINCT Merce) ignores NULL, so it equals the number of groups the next query
            ' returns.
            cmd = New MySqlCommand(sql, mySqlConn)
            reader = cmd.ExecuteReader()
            reader.Read()
            x = reader(0)
            reader.Close()
            If x > 0 Then
                ' MAX(ID) decides which copy of each Merce survives: the one with the highest ID.
                sql = "SELECT Merce,MAX(ID) FROM Materiale WHERE Merce IS NOT NULL GROUP BY Merce ORDER BY MAX(ID) DESC"
                cmd = New MySqlCommand(sql, mySqlConn)
                reader = cmd.ExecuteReader()
                Dim righe As New DataTable
                righe.Load(reader)
                reader.Close()
                Dim riga As DataTableReader = righe.CreateDataReader()
                ' Example: Merce 5 stored under IDs 3, 8 and 12 gives the group (5, 12), and the
                ' DELETE removes IDs 3 and 8; the ORDER BY only sets the processing order, not
                ' which rows survive.
                For i As Integer = 0 To x - 1 Step 1
                    riga.Read()
                    ' Each Merce value is read once, with its highest ID, and this delete removes
                    ' every other row with that Merce.
                    ' Merce is put in unquoted, so it must be numeric.
                    sql = "DELETE FROM Materiale WHERE Merce=" + riga(0).ToString + " AND ID<>" + riga(1).ToString
                    cmd = New MySqlCommand(sql, mySqlConn)
                    dr = cmd.ExecuteScalar
                Next i
                reader.Close()
            End If
            ' Aggiungi il campo di MerceDistinct per abbreviare poi le selezioni
            If mySqlConn.State = ConnectionState.Open Then mySqlConn.Close()
            ' The connection is closed and reopened before the ALTER; the new MerceDistinct int
            ' column is added empty and is not filled here.
            If mySqlConn.State = ConnectionState.Closed Then mySqlConn.Open()
            sql = "alter table Materiale add column MerceDistinct int"
            cmd = New MySqlCommand(sql, mySqlConn)
            dr = cmd.ExecuteScalar
            If mySqlConn.State = ConnectionState.Open Then mySqlConn.Close()
        Finally
            mySqlConn.Dispose()
        End Try
    End Sub

    Private Sub iTabTab03RF2()
        ' Riordina i modelli di RapidFire01 e 02
        Dim mySqlConn As MySqlConnection
        mySqlConn = New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Dim sql As String
        Dim cmd As MySqlCommand
        Dim reader As MySqlDataReader

        Dim x As Object
        Dim y As Object
        Dim dr, dr1 As MySqlDataAdapter

        Try
            'Prova la connessione solo per testare se il campo esiste, con un count del ID
            If mySqlConn.State = ConnectionState.Closed Then mySqlConn.Open()
            ' count(Mod1) fails when Table03RF lacks the Mod1 column or when the table itself is
            ' missing.
            sql = "SELECT count(Mod1) FROM Table03RF"
            cmd = New MySqlCommand(sql, mySqlConn)
            reader = cmd.ExecuteReader()
            reader.Read()
            x = reader(0)
            reader.Close()
            If mySqlConn.State = ConnectionState.Open Then mySqlConn.Close()
        Catch ex As Exception
            ' If Table03RF does not exist at all, this count fails too, and the error leaves the
            ' method after Finally.
            If mySqlConn.State = ConnectionState.Closed Then mySqlConn.Open()
            sql = "SELECT count(*) FROM Table03RF"
            cmd = New MySqlCommand(sql, mySqlConn)
            reader = cmd.ExecuteReader()
            reader.Read()
            y = reader(0)
            reader.Close()
            ' Only an empty table is dropped and rebuilt with Mod1; when it holds rows nothing
            ' changes, so the probe fails again and this branch runs again on the next call.
            If y = 0 Then
                sql = "DROP TABLE Table03RF"
                cmd = New MySqlCommand(sql, mySqlConn)
                dr = cmd.ExecuteScalar
                ' Se la tabella Table03RF Non contiene Dati bisogna cancellarla e crearla col Modello
                sql = "create table Table03RF (ID INTEGER NOT NULL AUTO_INCREMENT primary key, CODICE VARCHAR(255), CampoA1 VARCHAR(255), Note1 VARCHAR(255),Mod1 int)"
                cmd = New MySqlCommand(sql, mySqlConn)
                dr1 = cmd.ExecuteScalar
            End If
            If mySqlConn.State = ConnectionState.Open Then mySqlConn.Close()
        Finally
            mySqlConn.Dispose()
        End Try
    End Sub

#End Region

End Class
