' Makes sure the MySQL database named in the form's connection fields holds a fixed set of tables,
' and creates any table that cannot be queried. All the work runs in iTabFtPa, which goes through
' the tables in a set order using one connection object. For each table, a SELECT count(*) acts as
' the existence probe, and any exception from it sends control into a Catch that runs CREATE
' TABLE. Once FattureElettroniche is in place, a second probe on its ModChiaro column decides
' whether four more columns are added with ALTER TABLE. The connection is opened and closed around
' every step and disposed by an outer Finally, and an error raised inside a Catch ends the whole
' run, leaving the later tables unchecked.
Imports System.Math
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Web
Imports System.Web.Mail

Partial Public Class Principale
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs every check and creation on the calling thread, so the form waits for as long as the
    ''' server takes. It can be called again and again, because tables that already answer their
    ''' probe are left as they are. The blocks run in the order written, and only the ALTER block
    ''' depends on that order. The method returns nothing and shows no message, so a caller learns
    ''' of failure only through an exception that escapes a failing Catch.
    ''' </summary>
    Private Sub iTabFtPa()
        ' The connection string is built from the four text boxes as they stand when the method is
        ' called, so the server, database, user and password always follow the form's current
        ' fields. Connect Timeout=30 lets each Open wait up to 30 seconds. Against a server that
        ' cannot be reached, the probe's Open waits and then the Catch's Open waits again, so the
        ' call can take about 60 seconds before the exception leaves the method.
        Dim sqlConnection1 As MySqlConnection = New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        ' Shared by every block for its statement text. Each multi-line CREATE starts with a plain
        ' assignment before its += fragments, so no text carries over from the block before.
        Dim qry As String
        ' This outer Try exists for its Finally, which disposes the connection whether every block
        ' finishes or an exception escapes from one of the Catch blocks.
        Try
        ' Every block below has the same shape: open if closed, run a probe, close; on any
        ' exception, open if closed, run the DDL, close. The exception type is never inspected, so
        ' a timeout or a dropped link is treated the same as a missing table and leads straight to
        ' CREATE TABLE.
        Try
            ' Checking State before Open lets the same line run whether the previous step left the
            ' connection closed, which is the usual case, or open. Calling Open on an open
            ' connection would raise, and that exception would then be read as a missing table.
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' count(*) returns exactly one row for any readable table, empty or not, so the probe
            ' fails only when the table cannot be read. A table with zero rows counts as present
            ' and is not recreated.
            qry = "SELECT count(*) FROM FtPAIntestazioneCP"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            ' When the table is missing, ExecuteReader throws here, before any reader exists.
            ' Control then jumps to the Catch with the connection still open.
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            ' The reader has to be closed before the connection is closed or given another
            ' command, because the connector allows one open reader per connection at a time.
            dataReader.Close()
            ' Closing after each probe hands the next block a closed connection. With the
            ' connector's default pooling, the next Open normally reuses a pooled link rather than
            ' logging in again.
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            ' After a failed probe the connection is usually still open, because the failure came
            ' from the query and not from Open, so this check skips the reopen. It opens only when
            ' the probe's own Open was the failing step. Example: with a wrong password, the
            ' probe's Open throws, this Open throws again, and that second exception leaves the
            ' method through the Finally with no table touched.
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Unlike every other table created here, this one declares ID as a plain int primary
            ' key without auto_increment. Each INSERT must therefore supply its own ID, and a
            ' repeated value is rejected by the key.
            qry = "create table FtPAIntestazioneCP (ID int primary key, IDPaeseCP text(255),IDCodiceCP text(255),CodiceFiscaleCP text(255),PGCP text(255),"
            ' The CREATE text is joined from several += fragments. Each fragment must end with a
            ' comma or a space before the next column name, or the joined statement is invalid and
            ' its failure ends the run at this block.
            qry += "DenominazioneCP text(255),NomeCP text(255),CognomeCP text(255),TitoloCP text(255), EoriCP text(255), "
            qry += "AlboProf text(255), ProvProf text(255), NumProf text(255), DataProf text(255), RegFisc text(255),"
            ' Every column after ID is text(255), for which MySQL picks a TEXT type large enough
            ' for 255 characters. Codes, addresses and figures are therefore all stored as
            ' strings, and any numeric handling is left to the code that reads them.
            qry += "IndirizzoCP text(255), CivicoCP text(255), CAPCP text(255), ComuneCP text(255), ProvinciaCP text(255),NazioneCP text(255),"
            qry += "SO text(255), IndirizzoSO text(255), CivicoSO text(255), CAPSO text(255), "
            qry += "ComuneSO text(255), ProvSO text(255), REA text(255), UfficioREA text(255), NumREA text(255), SpA text(255), SApA text(255), Srl text(255), Capitale text(255), SU text(255), "
            qry += "SL text(255), TelCP text(255), FaxCP text(255), MailCP text(255), RifAmCP text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            ' ExecuteScalar runs the CREATE, and the table comes into being as its side effect,
            ' since DDL returns no result set. If CREATE itself fails, for example when the user
            ' may not create tables, the exception leaves this Catch, skips every later block and
            ' reaches the Finally.
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            ' Reached only when the CREATE succeeds. On failure the connection stays open until
            ' Dispose in the Finally closes it.
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try
        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' DocFtPA is probed and created on its own, separately from the table above. An older
            ' database can therefore have either one without the other, and the missing one is
            ' still added.
            qry = "SELECT count(*) FROM DocFtPA"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Numero and Anno are int columns, so unlike the text columns elsewhere they compare
            ' and sort by value. For example, 10 follows 9 here, while the strings '10' and '9'
            ' would sort the other way.
            qry = "create table DocFtPA (ID int auto_increment primary key, Numero int,Anno int)"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try
        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' This block must stay before the ModChiaro block, whose ALTER statements need
            ' FattureElettroniche to exist. With the two swapped, a new database would fail the
            ' ALTER and end the run.
            qry = "SELECT count(*) FROM FattureElettroniche"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' FattID, Numero, Anno, Mese, Giorno and DOC are int, and the columns from Numerazione
            ' to Archiviata are text(255). Day, month and year are kept in three separate int
            ' columns rather than one date column, so any date sorting has to order by Anno, then
            ' Mese, then Giorno.
            qry = "create table FattureElettroniche (ID int auto_increment primary key, FattID int, Numero int,Anno int,Mese int,Giorno int,Numerazione text(255),Generata text(255),Firmata text(255),Spedita text(255),Archiviata text(255),DOC int)"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try
        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' This one probe decides whether all four extra columns are added; it does not check
            ' them one by one. The CREATE above does not include ModChiaro, so a table created a
            ' moment ago always fails this probe and goes through the ALTER steps as well.
            qry = "SELECT count(ModChiaro) FROM FattureElettroniche"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            ' count(ModChiaro) names a column, so on an existing table it raises only when that
            ' column is absent, which turns this read into a column check. A table whose ModChiaro
            ' values are all NULL returns 0 and still counts as having the column.
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' The four ALTERs run one after another on the same open connection, with no check
            ' between them. If ModChiaro is missing but one of the other three columns already
            ' exists, the ALTER for that column raises. The exception then leaves this Catch,
            ' skips the remaining ALTERs and all later tables, and the Finally disposes the
            ' connection.
            qry = "Alter table FattureElettroniche add column ModChiaro longtext"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            qry = "Alter table FattureElettroniche add column ModXML longtext"
            cmd = New MySqlCommand(qry, sqlConnection1)
            Adp = cmd.ExecuteScalar
            qry = "Alter table FattureElettroniche add column NomeFile text(255)"
            cmd = New MySqlCommand(qry, sqlConnection1)
            Adp = cmd.ExecuteScalar
            ' FileFirmato, like ModChiaro and ModXML, is longtext, which holds far more than the
            ' 255-character columns used elsewhere. Because it is a text type, any binary content
            ' has to be turned into text before it is stored. NomeFile stays a text(255) column.
            qry = "Alter table FattureElettroniche add column FileFirmato longtext"
            cmd = New MySqlCommand(qry, sqlConnection1)
            Adp = cmd.ExecuteScalar
            ' On later runs the ModChiaro probe passes, so none of the four ALTERs runs again. A
            ' column other than ModChiaro that has been dropped since is therefore not restored by
            ' this method.
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try

        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Each table from here on carries an IDFattura int next to its own auto_increment ID.
            ' No foreign key or index beyond the primary key is declared, so nothing in the schema
            ' ties these rows to another table.
            qry = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaDT"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Apart from the two ids, every column is text(255), including ProgressivoInvio. Any
            ' sequence kept there is compared as a string, so '10' sorts before '9'.
            qry = "create table FattureElettronicheIntestazioneSalvaDT (ID int auto_increment primary key, IDFattura int,IDPaese text(255),IDCodice text(255),ProgressivoInvio text(255),FormatoTrasmissione text(255),CodiceDestinatario text(255),Telefono text(255),Mail text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try
        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaCP"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' The fragments appended after this line are the same text used for
            ' FtPAIntestazioneCP. Apart from its auto_increment ID and the added IDFattura, this
            ' table therefore matches that one column for column, and a column added to one list
            ' needs adding to the other if rows are copied between them by name.
            qry = "create table FattureElettronicheIntestazioneSalvaCP (ID int auto_increment primary key, IDFattura int, IDPaeseCP text(255),IDCodiceCP text(255),CodiceFiscaleCP text(255),PGCP text(255),DenominazioneCP text(255),NomeCP text(255),CognomeCP text(255),TitoloCP text(255), EoriCP text(255), "
            qry += "AlboProf text(255), ProvProf text(255), NumProf text(255), DataProf text(255), RegFisc text(255),"
            qry += "IndirizzoCP text(255), CivicoCP text(255), CAPCP text(255), ComuneCP text(255), ProvinciaCP text(255),NazioneCP text(255),"
            qry += "SO text(255), IndirizzoSO text(255), CivicoSO text(255), CAPSO text(255), "
            qry += "ComuneSO text(255), ProvSO text(255), REA text(255), UfficioREA text(255), NumREA text(255), SpA text(255), SApA text(255), Srl text(255), Capitale text(255), SU text(255), "
            qry += "SL text(255), TelCP text(255), FaxCP text(255), MailCP text(255), RifAmCP text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try

        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Like every probe here, this one only tests whether the table can be read. It does
            ' not compare columns, so a table that exists with an older layout is left unchanged.
            qry = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaRF"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' The columns after IDFattura follow one pattern with an RF suffix, led by a text
            ' column named RF. FattureElettronicheIntestazioneSalvaTI below repeats the same
            ' pattern with a TI suffix and adds SoggettoEmittente.
            qry = "create table FattureElettronicheIntestazioneSalvaRF (ID int auto_increment primary key, IDFattura int,RF text(255), IDPaeseRF text(255),IDCodiceRF text(255), CodiceFiscaleRF text(255),PGRF text(255),DenominazioneRF text(255),NomeRF text(255),CognomeRF text(255),TitoloRF text(255), EoriRF text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try
        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaCC"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Unlike the RF and TI tables, this one has no leading column named after its suffix.
            ' It adds address columns from IndirizzoCC to NazioneCC after the identity columns.
            qry = "create table FattureElettronicheIntestazioneSalvaCC (ID int auto_increment primary key, IDFattura int, IDPaeseCC text(255),IDCodiceCC text(255),"
            qry += "CodiceFiscaleCC text(255),PGCC text(255),DenominazioneCC text(255),NomeCC text(255),CognomeCC text(255),TitoloCC text(255), EoriCC text(255), "
            qry += "IndirizzoCC text(255), CivicoCC text(255), CAPCC text(255), "
            qry += "ComuneCC text(255), ProvCC text(255), NazioneCC text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try
        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaTI"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "create table FattureElettronicheIntestazioneSalvaTI (ID int auto_increment primary key, IDFattura int, TI text(255), IDPaeseTI text(255),IDCodiceTI text(255), CodiceFiscaleTI text(255),PGTI text(255),DenominazioneTI text(255),NomeTI text(255),CognomeTI text(255),TitoloTI text(255), EoriTI text(255), SoggettoEmittente text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try

        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' From here on, each table also has an IDFatt int next to IDFattura. This method
            ' declares both as plain columns, with no constraint or default on either.
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiGeneraliDG"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Amounts and rates such as ImportoRitenuta, AliquotaRitenuta, ImportoTotDocumento and
            ' Arrotondamento are text. Any SQL sum or numeric comparison needs an explicit
            ' conversion, because as strings '100.00' sorts before '20.00'.
            qry = "create table FattureElettronicheCorpoSalvaDatiGeneraliDG (ID int auto_increment primary key, IDFattura int, IDFatt int, TipoDocumento text(255), Divisa text(255),Data text(255), Numero text(255),Numerazione text(255),Ritenuta text(255),ImportoRitenuta text(255),AliquotaRitenuta text(255),CausaleRitenuta text(255), Bollo text(255), ImportoTotDocumento text(255),Arrotondamento text(255), Causale text(255), Art73 text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try
        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiGeneraliSM"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Percentuale and Importo are text(255), so values are kept exactly as written, and
            ' the database applies no rounding or decimal format to them.
            qry = "create table FattureElettronicheCorpoSalvaDatiGeneraliSM (ID int auto_increment primary key, IDFattura int, IDFatt int, Tipo text(255), Percentuale text(255),Importo text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try
        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiGeneraliCP"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' The CP suffix is also used by FattureElettronicheIntestazioneSalvaCP, but this table
            ' has an unrelated layout built around Tipo, Importo and the rate columns. Only the
            ' full table name tells the two apart.
            qry = "create table FattureElettronicheCorpoSalvaDatiGeneraliCP (ID int auto_increment primary key, IDFattura int, IDFatt int, Tipo text(255), Importo text(255), Aliquota text(255), Imponibile text(255), AliquotaIVA text(255), Ritenuta text(255), Natura text(255), RifAmministrazione text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try

        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziDL"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' AliqIva and AliquotaIVA, and Natura and Natura2, are declared as separate columns.
            ' Code reading or writing this table must choose each one by its exact name. LineaID
            ' and NumLinea are both text here.
            qry = "create table FattureElettronicheCorpoSalvaDatiBeniServiziDL (ID int auto_increment primary key, IDFattura int, IDFatt int, LineaID text(255), NumLinea text(255), Tipo text(255), Descrizione text(255), Qta text(255), UnMisura text(255), DataInizioPeriodo text(255), DataFinePeriodo text(255), PrezzoUnitario text(255), PrezzoTotale text(255), AliqIva text(255), Ritenuta text(255), Natura text(255), RifAmministrazione text(255), AliquotaIVA text(255), Natura2 text(255), SpeseAccessorie text(255), Arrotondamento text(255), ImponibileImporto text(255), Imposta text(255), EsigibilitaIVA text(255), RifNormativo text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try
        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziCA"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' IDLinea is text(255), as are LineaID and NumLinea in the table above. Matching rows
            ' between them is a string comparison, so '2' and '02' do not match.
            qry = "create table FattureElettronicheCorpoSalvaDatiBeniServiziCA (ID int auto_increment primary key, IDFattura int, IDFatt int, IDLinea text(255), Tipo text(255), Valore text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try
        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziSM"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Same pattern as the SM table under DatiGenerali, with an added IDLinea. The two are
            ' separate tables and are probed and created independently.
            qry = "create table FattureElettronicheCorpoSalvaDatiBeniServiziSM (ID int auto_increment primary key, IDFattura int, IDFatt int, IDLinea text(255), Tipo text(255), Percentuale text(255), Importo text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try

        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziDG"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' RifData, like the other fields after IDLinea, is text(255). Its contents are stored
            ' exactly as given, with no date checking by the database.
            qry = "create table FattureElettronicheCorpoSalvaDatiBeniServiziDG (ID int auto_increment primary key, IDFattura int, IDFatt int, IDLinea text(255), Tipo text(255), RifTesto text(255), RifNumero text(255), RifData text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try

        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoOA"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' The OA, DCO, DCE, DR and DFC tables are all created with the same column list, and
            ' only the table name differs. One mapping can serve all five, but a change to any one
            ' list has to be repeated in the other four to keep them alike. NumLinea is int in all
            ' five, unlike the text line columns in the BeniServizi tables.
            qry = "create table FattureElettronicheCorpoSalvaDatiRiferimentoOA (ID int auto_increment primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try
        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCO"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Same column list as the OA table above. It gets its own probe, so it is created even
            ' when OA already exists.
            qry = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDCO (ID int auto_increment primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try

        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCE"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Same column list as OA and DCO.
            qry = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDCE (ID int auto_increment primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try
        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDR"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Same column list as OA, DCO and DCE.
            qry = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDR (ID int auto_increment primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try
        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDFC"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Last of the five tables that share the OA column list.
            qry = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDFC (ID int auto_increment primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try

        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDSAL"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Holds a single text column, RiferimentoFase, next to the three ids. Several values
            ' need several rows sharing IDFattura and IDFatt.
            qry = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDSAL (ID int auto_increment primary key, IDFattura int, IDFatt int, RiferimentoFase text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try

        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDV"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Data and TotPercorso are both text(255).
            qry = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDV (ID int auto_increment primary key, IDFattura int, IDFatt int, Data text(255), TotPercorso text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try

        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTDDT"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' DDTID is an int here, and the next table declares IDDDT as an int. No key in the
            ' schema links the two.
            qry = "create table FattureElettronicheCorpoSalvaDatiDDTDDT (ID int auto_increment primary key, IDFattura int, IDFatt int, DDTID int, NumDDT text(255), Data text(255), RifNumLinea text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try
        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTDT"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Thirty columns: ID, three int ids and twenty-six text(255) fields. Weights, counts
            ' and times such as PesoLordo, Numcolli and DataOraConsegna are kept as strings.
            qry = "create table FattureElettronicheCorpoSalvaDatiDDTDT (ID int auto_increment primary key, IDFattura int, IDFatt int, IDDDT int, IDPaese text(255), IDCodice text(255), CodiceFiscale text(255), Denominazione text(255), Nome text(255), Cognome text(255), Titolo text(255), CodEORI text(255), NumLicenzaGuida text(255), MezzoTrasporto text(255), CausaleTrasporto text(255), Numcolli text(255), Descriz text(255), PesoUM text(255), PesoLordo text(255), PesoNetto text(255), DataOraRitiro text(255), DataInizioTrasporto text(255), Resa text(255), Indirizzo text(255), Civico text(255), CAP text(255), Comune text(255), Provincia text(255), Nazione text(255), DataOraConsegna text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try
        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTFP"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Numero here is text(255), unlike the int Numero in DocFtPA and FattureElettroniche.
            ' Lookups that join across them compare different types.
            qry = "create table FattureElettronicheCorpoSalvaDatiDDTFP (ID int auto_increment primary key, IDFattura int, IDFatt int, Numero text(255), Data text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try
        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiPagamento"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Column names must be used exactly as declared, including OmportoPagamento. A query
            ' that spells a column any other way fails with an unknown-column error.
            qry = "create table FattureElettronicheCorpoSalvaDatiPagamento (ID int auto_increment primary key, IDFattura int, IDFatt int, CondizioniPagamento text(255), Beneficiario text(255), ModalitaPagamento text(255), DataRifTerminiPagamento text(255), GiorniTerminiPagamento text(255), DataScadenzaPagamento text(255), OmportoPagamento text(255), CodUfficioPostale text(255), CognomeQuietanza text(255), NomeQuietanza text(255), CFQuietanza text(255), TitoloQuietanza text(255), IstitutoFinanziario text(255), IBAN text(255), ABI text(255), CAB text(255), BIC text(255), ScontoPagamentoAnticipato text(255), DataLimitePagamentoAnticipato text(255), PenalitaPagamentoRitardato text(255), DataDecorrenzaPenale text(255), CodicePagamento text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try
        Try
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            qry = "SELECT count(*) FROM FattureElettronicheCorpoSalvaAllegati"
            Dim command As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim dataReader As MySqlDataReader = command.ExecuteReader()
            dataReader.Read()
            Dim num As Object = dataReader.Item(0)
            dataReader.Close()
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        Catch ex As Exception
            If sqlConnection1.State = ConnectionState.Closed Then sqlConnection1.Open()
            ' Allegato is longtext, so each attachment's contents sit in one row as text, next to
            ' its name, format, compression and description fields.
            qry = "create table FattureElettronicheCorpoSalvaAllegati(ID int auto_increment primary key, IDFattura int, IDFatt int, Allegato longtext, NomeAllegato text(255), AlgoritmoDiCompressione text(255), FormatoAllegato text(255), DescrizioneAllegato text(255))"
            Dim cmd As MySqlCommand = New MySqlCommand(qry, sqlConnection1)
            Dim Adp As MySqlDataAdapter = cmd.ExecuteScalar
            If sqlConnection1.State = ConnectionState.Open Then sqlConnection1.Close()
        End Try
        Finally
            ' Dispose closes the connection if a failing Catch left it open. It runs whether the
            ' method ends normally or through an exception, and that exception still reaches the
            ' caller afterwards.
            sqlConnection1.Dispose()
        End Try

    End Sub
End Class
