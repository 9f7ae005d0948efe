' Creates any missing tables and columns in the Access database that the Principale form works
' with, so the schema matches what the rest of the program reads and writes. All the work is done
' by one private Sub, TabFtPa, on this partial form class. The database path comes from
' TextBox5.Text, and one OleDbConnection is shared by a long series of probe-and-repair blocks.
' Control runs strictly from top to bottom. Each block opens the connection if it is closed, runs
' a SELECT against one table or column, repairs the schema in its Catch when that SELECT throws,
' and closes the connection again. Most of the created tables carry integer IDFattura columns, and
' often IDFatt columns, but no relationship between tables is declared.
Imports System.Math
Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class Principale
    Inherits Form

    ''' <summary>
    ''' Brings the Access database at TextBox5.Text up to the schema this program expects. Each Try
    ''' block probes one table or column with a SELECT, and any exception from the probe is taken to
    ''' mean that object is absent, so its Catch creates it. An exception raised inside a Catch
    ''' leaves the whole method, and the blocks after it do not run on that start. Blocks must keep
    ''' this order: a block that alters a table comes after the block that creates it. On a new
    ''' database each table is first created without its later columns and then receives them
    ''' further down.
    ''' </summary>
    Private Sub TabFtPa()
        'TABELLA INTESTAZIONE CP
        Dim cn As OleDbConnection
        ' A single connection object serves every block below. TextBox5.Text must hold the path of
        ' the Access file. The Jet 4.0 provider opens .mdb files and is available only to 32-bit
        ' processes.
        cn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        ' Every probe reuses queryString. Each block assigns it before use, so no value carries
        ' over from one block to the next.
        Dim queryString As String
        ' This outer Try has no Catch, only the Finally at the end. An exception thrown from any
        ' inner Catch therefore goes straight to the caller once cn has been disposed, and no
        ' later block runs.
        Try
        ' Any exception in this Try sends control to the Catch, not only a missing table. If
        ' TextBox5.Text names a file that cannot be opened, Open throws here. The Catch then finds
        ' cn still closed and calls Open again. That second Open throws, and the method leaves
        ' before any table is touched.
        Try
            ' The state check matters because Open on an already open OleDbConnection throws. That
            ' exception would land in the Catch and be taken as a missing table.
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' The count itself is unused; the query only has to run without error. count(*) on an
            ' empty table still returns one row holding 0, so an existing empty table passes the
            ' probe.
            queryString = "SELECT count(*) FROM FtPAIntestazioneCP"
            Dim mycommand As New OleDbCommand(queryString, cn)
            ' A missing table shows up at ExecuteReader. Jet rejects the SELECT with an
            ' OleDbException before any row exists, so Read and dr1(0) are never reached on that
            ' path.
            Dim dr1 As OleDbDataReader = mycommand.ExecuteReader
            ' The result of Read is not checked because count(*) always yields exactly one row.
            dr1.Read()
            Dim aa As Object = (dr1(0))
            ' The reader is closed before anything else runs on cn, because ADO.NET allows no
            ' other command on a connection while a reader is open on it.
            dr1.Close()

            ' Each probe closes cn, so the next block starts from a closed connection and opens it
            ' itself.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            ' The locals of each Catch are scoped to that Catch alone. That is why every block can
            ' declare Stringsql, Riscomm and ris again under the same names without a clash.
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            ' The probe usually fails after Open and before Close, so cn is normally still open
            ' here. The state check avoids calling Open on an open connection, which throws.
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' ID is a plain int, not a counter as in the other tables, so every insert into
            ' FtPAIntestazioneCP must supply its own unique ID.
            Stringsql = "create table FtPAIntestazioneCP (ID int primary key, IDPaeseCP text(255),IDCodiceCP text(255),CodiceFiscaleCP text(255),PGCP text(255),"
            ' The CREATE statement is built by concatenation across several lines. Each fragment
            ' ends with a comma or a space, so the column list stays well formed when the pieces
            ' join. A column added at a join needs the same separator.
            Stringsql += "DenominazioneCP text(255),NomeCP text(255),CognomeCP text(255),TitoloCP text(255), EoriCP text(255), "
            Stringsql += "AlboProf text(255), ProvProf text(255), NumProf text(255), DataProf text(255), RegFisc text(255),"
            Stringsql += "IndirizzoCP text(255), CivicoCP text(255), CAPCP text(255), ComuneCP text(255), ProvinciaCP text(255),NazioneCP text(255),"
            ' Every column in this table is text(255), which in Jet holds at most 255 characters.
            ' Any field that may need more has to use memo, as some columns further down do.
            Stringsql += "SO text(255), IndirizzoSO text(255), CivicoSO text(255), CAPSO text(255), "
            Stringsql += "ComuneSO text(255), ProvSO text(255), REA text(255), UfficioREA text(255), NumREA text(255), SpA text(255), SApA text(255), Srl text(255), Capitale text(255), SU text(255), "
            Stringsql += "SL text(255), TelCP text(255), FaxCP text(255), MailCP text(255), RifAmCP text(255))"
            ' The repair runs on the same connection the failed probe used. Nothing has to be
            ' reset first, because a failed ExecuteReader leaves no open reader behind.
            Riscomm = New OleDbCommand(Stringsql, cn)
            ' DDL is run with ExecuteScalar here and in every later block. A CREATE or ALTER
            ' returns no result set, so ExecuteScalar yields Nothing and only its effect on the
            ' database matters.
            ris = Riscomm.ExecuteScalar()
            ' Closing cn here puts the connection in the same state that a successful probe
            ' leaves, so the DocFtPA block starts the same way on either path.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' The table name in each probe has to match the one in its CREATE exactly. If they
            ' differ, the probe fails on every start. The CREATE then throws because the table
            ' already exists, and the method ends there each time.
            queryString = "SELECT count(*) FROM DocFtPA"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' counter is Jet's AutoNumber type, so Jet assigns ID on insert and inserts leave it
            ' out, unlike in FtPAIntestazioneCP. Numero and Anno are plain int with no unique
            ' index. The table itself therefore lets two rows share the same Numero and Anno.
            Stringsql = "create table DocFtPA (ID counter primary key, Numero int,Anno int)"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If

        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' This probe only tests that FattureElettroniche exists. The column probes that follow
            ' test its later columns one at a time.
            queryString = "SELECT count(*) FROM FattureElettroniche"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' The table is created without ModChiaro, ModXML, NomeFile, FileFirmato, RifArchivio,
            ' DataUltimoControllo and PdA. The blocks below add those columns, so on a new
            ' database all of them run.
            Stringsql = "create table FattureElettroniche (ID counter primary key, FattID int, Numero int,Anno int,Mese int,Giorno int,Numerazione text(255),Generata text(255),Firmata text(255),Spedita text(255),Archiviata text(255),DOC int)"
            ' Generata, Firmata, Spedita and Archiviata are text(255), not Jet yes/no columns.
            ' Whatever values other code writes into them are compared as strings, and a new row
            ' leaves them Null until they are set.
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If

        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Counting a named column fails only if the column does not exist: Jet reads an
            ' unknown name as a parameter with no value and the command throws. On a table with no
            ' rows it returns 0 without error, so an empty table is not mistaken for a missing
            ' column. Only ModChiaro is probed, and the four columns below are added as a set. A
            ' database that has ModChiaro but lacks one of the others is left as it is. If
            ' ModChiaro is missing but another of the four exists, that ALTER throws and the
            ' method ends there.
            queryString = "SELECT count(ModChiaro) FROM FattureElettroniche"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' memo is Jet's long-text type and has no 255-character limit. In this group NomeFile
            ' is the only text(255) column. ModChiaro, ModXML and FileFirmato are memo.
            Stringsql = "Alter table FattureElettroniche add column ModChiaro memo"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ' ModChiaro is added first. If a later ALTER in this Catch fails, ModChiaro already
            ' exists, so the probe passes on the next start and the remaining columns are never
            ' retried.
            ris = Riscomm.ExecuteScalar()

            Stringsql = "Alter table FattureElettroniche add column ModXML memo"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            Stringsql = "Alter table FattureElettroniche add column NomeFile text(255)"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            Stringsql = "Alter table FattureElettroniche add column FileFirmato memo"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            ' This Catch closes cn only after all four ALTER statements succeed. If one of them
            ' throws, cn stays open, the exception leaves the method, and the Dispose in the
            ' Finally closes the connection.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try


        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Each column probe follows the ModChiaro pattern for a single column. RifArchivio,
            ' DataUltimoControllo and PdA are therefore added or skipped independently of one
            ' another.
            queryString = "SELECT Count(RifArchivio) FROM FattureElettroniche"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' DEFAULT covers rows inserted from now on. The UPDATE below writes the same empty
            ' string into rows that were already in the table.
            Stringsql = "alter table FattureElettroniche add column RifArchivio text(255) DEFAULT ''"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ' If this ALTER succeeds but the UPDATE below throws, the column exists with Null in
            ' the old rows. The probe then passes on the next start, so those rows keep Null.
            ris = Riscomm.ExecuteScalar()

            ' This sets every row without a WHERE. It runs only straight after the column was
            ' added, so no earlier RifArchivio value can be overwritten.
            Stringsql = "UPDATE FattureElettroniche SET RifArchivio=''"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ' ExecuteScalar on an UPDATE discards the number of rows changed. On an empty table
            ' the statement changes nothing and raises no error.
            Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT  Count(DataUltimoControllo) FROM FattureElettroniche"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' The default is written as a string, and Jet converts it to the integer column type.
            ' In Jet DDL, integer is a 32-bit Long, so 100000000 fits below its limit of
            ' 2147483647. The UPDATE below gives existing rows the same value.
            Stringsql = "alter table FattureElettroniche add column DataUltimoControllo integer DEFAULT '100000000'"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            ' After this UPDATE no existing row holds Null in DataUltimoControllo. Later rows get
            ' 100000000 from the DEFAULT unless an insert writes a value or Null explicitly.
            Stringsql = "UPDATE FattureElettroniche SET DataUltimoControllo='100000000'"
            Riscomm = New OleDbCommand(Stringsql, cn)
            Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT  Count(PdA) FROM FattureElettroniche"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' This follows the same pattern as RifArchivio, and the UPDATE below sets existing
            ' rows to 0. This PdA column of FattureElettroniche is separate from the PdA table
            ' created in the next block.
            Stringsql = "alter table FattureElettroniche add column PdA integer DEFAULT '0'"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            ' After this UPDATE every existing row reads 0, the same as a row inserted later
            ' without a PdA value. A stored 0 therefore cannot distinguish an untouched row from
            ' one set to 0 on purpose.
            Stringsql = "UPDATE FattureElettroniche SET PdA='0'"
            Riscomm = New OleDbCommand(Stringsql, cn)
            Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' Only PdA is probed. iPdA and FileGruppo are created in the same Catch and are
            ' assumed present whenever PdA exists. If PdA is missing but iPdA or FileGruppo
            ' exists, that CREATE throws and the method ends there.
            queryString = "SELECT count(*) FROM PdA"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' In PdA the columns Chiuso, Zippato, Firmato, Marcato and Archiviato are text(255),
            ' and Impronta is memo. IDPdA is a text column separate from the counter ID, so
            ' lookups by IDPdA compare strings, not numbers.
            Stringsql = "create table PdA (ID counter primary key, IDPdA text(255),Descrizione text(255),Chiuso text(255),Zippato text(255),Firmato text(255),Marcato text(255),Archiviato text(255),Impronta Memo)"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            ' iPdA is created with IDiPdA as int and PdaID as text. On a new database the
            ' IDiPdAText block below turns IDiPdA into text(255) during this same call, so the int
            ' type lasts only until that block runs.
            Stringsql = "create table iPdA (ID counter primary key, IDiPdA int,ApplicazioneNome text(255),ApplicazioneVersione text(255),ApplicazioneProduttore text(255),PdaID text(255),Tempo memo,FileXML memo,FileChiaro memo,Firmato text(255),Marcato text(255),Archiviato text(255),Impronta Memo)"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            ' FileGruppo stores IDiPdA and IDPdA as text(255) from the start. They match PdA.IDPdA
            ' by type, and they match iPdA.IDiPdA once the later ALTER has run. No relationship
            ' between these tables is declared.
            Stringsql = "create table FileGruppo (ID counter primary key, IDiPdA text(255),FileID text(255),FileImpronta text(255),IDPdA text(255),FileNome text(255),Impronta Memo)"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            ' cn is closed only if all three CREATE statements succeed. If the second or third one
            ' fails, PdA is already in place. The probe then passes on the next start, and the
            ' tables that failed remain missing.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try


        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' iPdA is created by the PdA block above with IDiPdA as int and without IDiPdAText. On
            ' a new database this probe therefore always fails and the Catch always runs.
            queryString = "SELECT count(IDiPdAText) FROM iPdA"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            ' This Catch does not open cn. The probe failed after cn was opened and before it was
            ' closed, so cn is still open here. It is also not closed at the end, and the next
            ' block's state check then skips its Open.
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter

            ' IDiPdAText is added before the type change. If the ALTER COLUMN below fails, the
            ' probe passes on the next start and the change is not retried.
            Stringsql = "alter table iPdA add column IDiPdAText text(255)"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            ' After this, IDiPdA and IDiPdAText are both text(255), on a table that may already
            ' hold rows.
            Stringsql = "alter table iPdA alter column IDiPdA text(255)"
            ' Once IDiPdA is text(255), code that reads it through OleDb gets String values
            ' instead of integers, whether or not the table held rows before.
            Riscomm = New OleDbCommand(Stringsql, cn)
            Riscomm.ExecuteScalar()

        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' FattureElettroniche also has a FileFirmato column; this probe reads the one in PdA.
            queryString = "SELECT count(FileFirmato) FROM PdA"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            ' After this probe or its Catch, cn is closed on both paths, whatever state the
            ' IDiPdAText block left it in.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' The probe on PdA decides for both tables, so PdA and iPdA get their columns
            ' together. iPdA also gets Zippato here, which its CREATE did not include; PdA already
            ' has Zippato from its CREATE.
            Stringsql = "alter table PdA add column FileFirmato memo,NomeFileFirmato text(255),FileMarcato Memo,NomeFileMarcato Text(255),MarcaturaTemporale2 text(255),NomeArchivio text(255)"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ' If the ALTER on PdA succeeds and the one on iPdA throws, PdA.FileFirmato exists. The
            ' probe then passes on the next start, so this method never gives iPdA these columns.
            ris = Riscomm.ExecuteScalar()

            Stringsql = "alter table iPdA add column FileFirmato memo,NomeFileFirmato text(255),FileMarcato Memo,NomeFileMarcato Text(255),MarcaturaTemporale2 text(255),NomeArchivio text(255),Zippato text(255)"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If

        End Try


        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' IDFattura is a plain int with no declared relationship. Jet therefore neither checks
            ' it against another table nor removes these rows when a matching row elsewhere is
            ' deleted. The same holds for every IDFattura and IDFatt column below.
            queryString = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaDT"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' SalvaDT stores text fields tagged by IDFattura. Nothing in its definition prevents
            ' several rows with the same IDFattura, so a reader that expects one row per IDFattura
            ' has to pick one.
            Stringsql = "create table FattureElettronicheIntestazioneSalvaDT (ID counter primary key, IDFattura int,IDPaese text(255),IDCodice text(255),ProgressivoInvio text(255),FormatoTrasmissione text(255),CodiceDestinatario text(255),Telefono text(255),Mail text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try


        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' The Salva tables DT, CP, RF, CC and TI are probed and created one by one in that
            ' order. None of them refers to another, so their order places no constraint on these
            ' five blocks.
            queryString = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaCP"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' These are the same columns as FtPAIntestazioneCP, plus IDFattura. ID is a counter
            ' here and IDFattura is not unique, so the table can hold several rows for one
            ' IDFattura.
            Stringsql = "create table FattureElettronicheIntestazioneSalvaCP (ID counter primary key, IDFattura int, IDPaeseCP text(255),IDCodiceCP text(255),CodiceFiscaleCP text(255),PGCP text(255),DenominazioneCP text(255),NomeCP text(255),CognomeCP text(255),TitoloCP text(255), EoriCP text(255), "
            Stringsql += "AlboProf text(255), ProvProf text(255), NumProf text(255), DataProf text(255), RegFisc text(255),"
            Stringsql += "IndirizzoCP text(255), CivicoCP text(255), CAPCP text(255), ComuneCP text(255), ProvinciaCP text(255),NazioneCP text(255),"
            Stringsql += "SO text(255), IndirizzoSO text(255), CivicoSO text(255), CAPSO text(255), "
            Stringsql += "ComuneSO text(255), ProvSO text(255), REA text(255), UfficioREA text(255), NumREA text(255), SpA text(255), SApA text(255), Srl text(255), Capitale text(255), SU text(255), "
            Stringsql += "SL text(255), TelCP text(255), FaxCP text(255), MailCP text(255), RifAmCP text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)

            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try


        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            queryString = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaRF"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' RF, like TI, has a leading text column named after its suffix, next to the suffixed
            ' fields. CC has no such column, and only CC has the IndirizzoCC through NazioneCC
            ' columns.
            Stringsql = "create table FattureElettronicheIntestazioneSalvaRF (ID counter primary key, IDFattura int,RF text(255), IDPaeseRF text(255),IDCodiceRF text(255), CodiceFiscaleRF text(255),PGRF text(255),DenominazioneRF text(255),NomeRF text(255),CognomeRF text(255),TitoloRF text(255), EoriRF text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)

            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            queryString = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaCC"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' This table has no column named after its suffix. Its field names end in CC rather
            ' than CP, so code that writes it cannot reuse the CP column names of the Salva CP
            ' table.
            Stringsql = "create table FattureElettronicheIntestazioneSalvaCC (ID counter primary key, IDFattura int, IDPaeseCC text(255),IDCodiceCC text(255),"
            Stringsql += "CodiceFiscaleCC text(255),PGCC text(255),DenominazioneCC text(255),NomeCC text(255),CognomeCC text(255),TitoloCC text(255), EoriCC text(255), "
            Stringsql += "IndirizzoCC text(255), CivicoCC text(255), CAPCC text(255), "
            Stringsql += "ComuneCC text(255), ProvCC text(255), NazioneCC text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try


        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            queryString = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaTI"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' TI ends with SoggettoEmittente, a column that no other Salva table has.
            Stringsql = "create table FattureElettronicheIntestazioneSalvaTI (ID counter primary key, IDFattura int, TI text(255), IDPaeseTI text(255),IDCodiceTI text(255), CodiceFiscaleTI text(255),PGTI text(255),DenominazioneTI text(255),NomeTI text(255),CognomeTI text(255),TitoloTI text(255), EoriTI text(255), SoggettoEmittente text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try


        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' The Corpo tables from here on carry both IDFattura and IDFatt as int, while the
            ' Intestazione tables above carry only IDFattura.
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiGeneraliDG"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' Dates, numbers and amounts are all text(255), so comparisons and sorting in SQL are
            ' textual. For example, '10' sorts before '9', and '10.00' sorts before '2.50'.
            ' Arithmetic on these columns needs a conversion first.
            Stringsql = "create table FattureElettronicheCorpoSalvaDatiGeneraliDG (ID counter primary key, IDFattura int, IDFatt int, TipoDocumento text(255), Divisa text(255),"

            ' Numero is text in this table but int in FattureElettroniche. A join between the two
            ' on Numero needs a conversion on one side.
            Stringsql += "Data text(255), Numero text(255),Numerazione text(255),Ritenuta text(255),ImportoRitenuta text(255),AliquotaRitenuta text(255),CausaleRitenuta text(255), Bollo text(255), ImportoTotDocumento text(255),Arrotondamento text(255), Causale text(255), Art73 text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try


        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiGeneraliSM"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' This DatiGenerali SM table has no line reference, unlike the BeniServizi SM table
            ' below, which adds IDLinea. Percentuale and Importo are text here as well.
            Stringsql = "create table FattureElettronicheCorpoSalvaDatiGeneraliSM (ID counter primary key, IDFattura int, IDFatt int, Tipo text(255), Percentuale text(255),Importo text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try


        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiGeneraliCP"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' This DatiGenerali CP table keeps Aliquota and AliquotaIVA as separate text columns.
            ' It shares the CP suffix with the Salva CP table but has none of its columns.
            Stringsql = "create table FattureElettronicheCorpoSalvaDatiGeneraliCP (ID counter primary key, IDFattura int, IDFatt int, Tipo text(255), Importo text(255), Aliquota text(255), Imponibile text(255), AliquotaIVA text(255), Ritenuta text(255), Natura text(255), RifAmministrazione text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziDL"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' DL holds both AliqIva and AliquotaIVA, and both Natura and Natura2, as distinct
            ' columns, so each pair stores two independent values. LineaID, NumLinea and every
            ' amount here are text(255).
            Stringsql = "create table FattureElettronicheCorpoSalvaDatiBeniServiziDL (ID counter primary key, IDFattura int, IDFatt int, LineaID text(255), NumLinea text(255), Tipo text(255), Descrizione text(255), Qta text(255), UnMisura text(255), DataInizioPeriodo text(255), DataFinePeriodo text(255), PrezzoUnitario text(255), PrezzoTotale text(255), AliqIva text(255), Ritenuta text(255), Natura text(255), RifAmministrazione text(255), AliquotaIVA text(255), Natura2 text(255), SpeseAccessorie text(255), Arrotondamento text(255), ImponibileImporto text(255), Imposta text(255), EsigibilitaIVA text(255), RifNormativo text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()


            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziCA"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' IDLinea here is text, and Jet does not tie it to LineaID or NumLinea in DL. Rows
            ' that belong to the same line match only when writers store the identical string.
            Stringsql = "create table FattureElettronicheCorpoSalvaDatiBeniServiziCA (ID counter primary key, IDFattura int, IDFatt int, IDLinea text(255), Tipo text(255), Valore text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziSM"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' This has the layout of the DatiGenerali SM table plus IDLinea, so a row can be tied
            ' to one line through the same string match as in CA.
            Stringsql = "create table FattureElettronicheCorpoSalvaDatiBeniServiziSM (ID counter primary key, IDFattura int, IDFatt int, IDLinea text(255), Tipo text(255), Percentuale text(255), Importo text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziDG"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' RifTesto, RifNumero and RifData are text(255). The only int columns here are ID,
            ' IDFattura and IDFatt.
            Stringsql = "create table FattureElettronicheCorpoSalvaDatiBeniServiziDG (ID counter primary key, IDFattura int, IDFatt int, IDLinea text(255), Tipo text(255), RifTesto text(255), RifNumero text(255), RifData text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoOA"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' The Riferimento tables OA, DCO, DCE, DR and DFC share exactly these columns.
            ' NumLinea is int in them, while the line columns of the BeniServizi tables are text.
            Stringsql = "create table FattureElettronicheCorpoSalvaDatiRiferimentoOA (ID counter primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCO"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' DCO's block is identical to OA's except for the table name. A change to the shared
            ' column set has to be made in each of the five CREATE statements, because an existing
            ' table is never altered by these blocks.
            Stringsql = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDCO (ID counter primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCE"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' Each Riferimento table has its own probe. A database that lacks only DCE gets DCE
            ' created, and the other Riferimento tables are left as they are.
            Stringsql = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDCE (ID counter primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDR"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            Stringsql = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDR (ID counter primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDFC"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            Stringsql = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDFC (ID counter primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDSAL"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' Apart from its id columns, DSAL holds only RiferimentoFase. Unlike OA through DFC,
            ' it has no NumLinea to tie a row to a line.
            Stringsql = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDSAL (ID counter primary key, IDFattura int, IDFatt int, RiferimentoFase text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDV"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' Data is text, as in every table here. Sorting DV rows by Data sorts the text, so
            ' dates come out in order only if they are stored with the year first and fixed-width
            ' fields.
            Stringsql = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDV (ID counter primary key, IDFattura int, IDFatt int, Data text(255), TotPercorso text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try


        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTDDT"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' DDTDDT has DDTID as int, and DDTDT below has IDDDT as int. Nothing in Jet checks
            ' that an IDDDT value matches any DDTID.
            Stringsql = "create table FattureElettronicheCorpoSalvaDatiDDTDDT (ID counter primary key, IDFattura int, IDFatt int, DDTID int, NumDDT text(255), Data text(255), RifNumLinea text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTDT"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' Every column after IDDDT is text(255), including PesoLordo, PesoNetto and Numcolli.
            ' Totals over these columns need a conversion in SQL or in code.
            Stringsql = "create table FattureElettronicheCorpoSalvaDatiDDTDT (ID counter primary key, IDFattura int, IDFatt int, IDDDT int, IDPaese text(255), IDCodice text(255), CodiceFiscale text(255), Denominazione text(255), Nome text(255), Cognome text(255), Titolo text(255), CodEORI text(255), NumLicenzaGuida text(255), MezzoTrasporto text(255), CausaleTrasporto text(255), Numcolli text(255), Descriz text(255), PesoUM text(255), PesoLordo text(255), PesoNetto text(255), DataOraRitiro text(255), DataInizioTrasporto text(255), Resa text(255), Indirizzo text(255), Civico text(255), CAP text(255), Comune text(255), Provincia text(255), Nazione text(255), DataOraConsegna text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTFP"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            Stringsql = "create table FattureElettronicheCorpoSalvaDatiDDTFP (ID counter primary key, IDFattura int, IDFatt int, Numero text(255), Data text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiPagamento"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' IBAN, ABI, CAB and BIC are text, so leading zeros in them survive. An int column
            ' would drop them: a code stored as 03069 would come back as 3069.
            Stringsql = "create table FattureElettronicheCorpoSalvaDatiPagamento (ID counter primary key, IDFattura int, IDFatt int, CondizioniPagamento text(255), Beneficiario text(255), ModalitaPagamento text(255), DataRifTerminiPagamento text(255), GiorniTerminiPagamento text(255), DataScadenzaPagamento text(255), OmportoPagamento text(255), CodUfficioPostale text(255), CognomeQuietanza text(255), NomeQuietanza text(255), CFQuietanza text(255), TitoloQuietanza text(255), IstitutoFinanziario text(255), IBAN text(255), ABI text(255), CAB text(255), BIC text(255), ScontoPagamentoAnticipato text(255), DataLimitePagamentoAnticipato text(255), PenalitaPagamentoRitardato text(255), DataDecorrenzaPenale text(255), CodicePagamento text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            queryString = "SELECT count(*) FROM FattureElettronicheCorpoSalvaAllegati"
            Dim mycommand2 As New OleDbCommand(queryString, cn)
            Dim dr2 As OleDbDataReader = mycommand2.ExecuteReader
            dr2.Read()
            Dim bb As Object = (dr2(0))

            dr2.Close()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            Dim Stringsql As String
            Dim Riscomm As OleDbCommand
            Dim ris As OleDbDataAdapter
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' Allegato is memo, a text type, so attachment content has to be stored as text, not
            ' as raw bytes.
            Stringsql = "create table FattureElettronicheCorpoSalvaAllegati(ID counter primary key, IDFattura int, IDFatt int, Allegato memo, NomeAllegato text(255), AlgoritmoDiCompressione text(255), FormatoAllegato text(255), DescrizioneAllegato text(255))"
            Riscomm = New OleDbCommand(Stringsql, cn)
            ris = Riscomm.ExecuteScalar()

            If cn.State = ConnectionState.Open Then
                ' On every normal path cn is already closed after this last block. The Dispose in
                ' the Finally still covers the paths where a Catch left cn open.
                cn.Close()
            End If
        End Try
        Finally
            ' Dispose closes cn if it is still open. It runs on every exit from the method,
            ' including an exception that escapes from an inner Catch, so the connection is not
            ' left open.
            cn.Dispose()
        End Try

    End Sub

End Class
