' Prepares the schema of an Access database used by the form, creating any missing tables and
' columns so that later code can read and write electronic invoice data. The single method runs a
' fixed series of check-then-create steps over one Jet connection, in an order that matters: a
' table must exist before the step that probes for its newer columns. Each step runs a cheap
' SELECT. If that SELECT throws, the catch block runs the CREATE TABLE or ALTER TABLE for that
' step. Running it on an up-to-date database only executes the probes and changes nothing.
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Math
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.Web

Partial Public Class Principale
    Inherits Form

    ''' <summary>
    ''' Brings the database at the path in TextBox5 up to the full set of tables and columns. It
    ''' works in two ways. On a new file, every table is created and then every column probe fails
    ''' and adds its columns, so both cases end with the same schema. On an older file, only the
    ''' pieces that are missing are added. Calling it several times is harmless, because each step
    ''' first checks whether its table or column is already there.
    ''' </summary>
    Private Sub TabFtPa()
        ' Jet 4.0 reads the .mdb named by TextBox5.Text, and this provider is only available to
        ' 32-bit processes. The Using block disposes the connection when the method ends,
        ' including when an exception from a catch block escapes it.
        Using cn As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        ' Holds the SQL text of the current step and is overwritten by every block below.
        Dim Part As String
        ' Probe pattern used throughout. Counting rows in a table, or counting values in a column,
        ' fails only when that object does not exist. A table with zero rows still returns 0 and
        ' leaves the schema untouched.
        Try
            ' Each block closes the connection when it succeeds, so the next block must reopen it.
            ' Checking State first also lets a block reuse a connection that an earlier step left
            ' open.
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Only whether this query succeeds matters here. The count itself is not used.
            Part = "SELECT count(*) FROM FtPAIntestazioneCP"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            ' The count is read only to complete the probe and is then discarded.
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            ' The connection is closed after each successful probe, so every step starts from a
            ' closed connection unless a catch left it open.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Unlike most tables here, ID is a plain int primary key rather than a counter. Any
            ' insert into this table must therefore supply a unique ID itself. Every other field
            ' is stored as text(255).
            Part = "create table FtPAIntestazioneCP (ID int primary key, IDPaeseCP text(255),IDCodiceCP text(255),CodiceFiscaleCP text(255),PGCP text(255),"
            Part = Part & "DenominazioneCP text(255),NomeCP text(255),CognomeCP text(255),TitoloCP text(255), EoriCP text(255), "
            Part = Part & "AlboProf text(255), ProvProf text(255), NumProf text(255), DataProf text(255), RegFisc text(255),"
            Part = Part & "IndirizzoCP text(255), CivicoCP text(255), CAPCP text(255), ComuneCP text(255), ProvinciaCP text(255),NazioneCP text(255),"
            Part = Part & "SO text(255), IndirizzoSO text(255), CivicoSO text(255), CAPSO text(255), "
            Part = Part & "ComuneSO text(255), ProvSO text(255), REA text(255), UfficioREA text(255), NumREA text(255), SpA text(255), SApA text(255), Srl text(255), Capitale text(255), SU text(255), "
            Part = Part & "SL text(255), TelCP text(255), FaxCP text(255), MailCP text(255), RifAmCP text(255))"
            ' A DDL statement returns no result set, so ExecuteScalar only serves to run it.
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try


        ' Same probe-then-create step for DocFtPA.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM DocFtPA"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' A counter column is Jet's autonumber, so the database assigns ID on each insert.
            ' Numero and Anno are stored as integers.
            Part = "create table DocFtPA (ID counter primary key, Numero int,Anno int)"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
        ' FattureElettroniche must be created here, before the steps that probe it for newer
        ' columns. On a new file those probes then fail and add their columns.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettroniche"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' The status fields Generata, Firmata, Spedita and Archiviata are text columns, not
            ' booleans. The date is split into integer Anno, Mese and Giorno columns.
            Part = "create table FattureElettroniche (ID counter primary key, FattID int, Numero int,Anno int,Mese int,Giorno int,Numerazione text(255),Generata text(255),Firmata text(255),Spedita text(255),Archiviata text(255),DOC int)"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Probes for a column rather than a table: count(ModChiaro) fails when the column is
        ' missing. Even a freshly created FattureElettroniche lacks it, so a new database always
        ' passes through the catch below.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(ModChiaro) FROM FattureElettroniche"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Four columns are added under the single ModChiaro check. If ModChiaro exists, the
            ' others are assumed to exist, so a run that added ModChiaro but failed on a later
            ' ALTER is not retried for the rest.
            Part = "Alter table FattureElettroniche add column ModChiaro memo"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            Part = "Alter table FattureElettroniche add column ModXML memo"
            Dim MyCommand22 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader22 As OleDbDataAdapter = MyCommand22.ExecuteScalar
            Part = "Alter table FattureElettroniche add column NomeFile text(255)"
            Dim MyCommand23 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader23 As OleDbDataAdapter = MyCommand23.ExecuteScalar
            Part = "Alter table FattureElettroniche add column FileFirmato memo"
            Dim MyCommand26 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader26 As OleDbDataAdapter = MyCommand26.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
        ' Same column probe, for RifArchivio.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT Count(RifArchivio) FROM FattureElettroniche"

            Dim MyCommand As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader As OleDbDataReader
            MyReader = MyCommand.ExecuteReader()
            MyReader.Read()
            Dim kkk As Object = MyReader.Item(0)
            MyReader.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' The DEFAULT applies only to rows inserted later. Rows already in the table are
            ' filled by the UPDATE that follows.
            Part = "alter table FattureElettroniche add column RifArchivio text(255) DEFAULT ''"
            Dim MyCommand As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader As OleDbDataAdapter = MyCommand.ExecuteScalar
            ' Sets every existing row to the same empty value that new rows receive, so no row is
            ' left Null in this column.
            Part = "UPDATE FattureElettroniche SET RifArchivio=''"
            MyCommand = New OleDbCommand(Part, cn)
            MyCommand.ExecuteScalar()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
        ' Column probe for DataUltimoControllo.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT  Count(DataUltimoControllo) FROM FattureElettroniche"

            Dim MyCommand As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader As OleDbDataReader
            MyReader = MyCommand.ExecuteReader()
            MyReader.Read()
            Dim kkk As Object = MyReader.Item(0)
            MyReader.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Integer column whose default is given as a quoted literal, which Jet converts to the
            ' column type.
            Part = "alter table FattureElettroniche add column DataUltimoControllo integer DEFAULT '100000000'"
            Dim MyCommand As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader As OleDbDataAdapter = MyCommand.ExecuteScalar
            ' Gives rows that already exist the same value as the default, as for RifArchivio
            ' above.
            Part = "UPDATE FattureElettroniche SET DataUltimoControllo='100000000'"
            MyCommand = New OleDbCommand(Part, cn)
            MyCommand.ExecuteScalar()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
        ' This probe is for a column named PdA in FattureElettroniche. The table of the same name
        ' is handled by the next block.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT  Count(PdA) FROM FattureElettroniche"

            Dim MyCommand As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader As OleDbDataReader
            MyReader = MyCommand.ExecuteReader()
            MyReader.Read()
            Dim kkk As Object = MyReader.Item(0)
            MyReader.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Adds the integer PdA column with a default of 0.
            Part = "alter table FattureElettroniche add column PdA integer DEFAULT '0'"
            Dim MyCommand As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader As OleDbDataAdapter = MyCommand.ExecuteScalar
            ' Existing rows get 0 as well, so this column holds a number in every row, never Null.
            Part = "UPDATE FattureElettroniche SET PdA='0'"
            MyCommand = New OleDbCommand(Part, cn)
            MyCommand.ExecuteScalar()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
        ' The PdA table probe guards three tables. When PdA is missing, PdA, iPdA and FileGruppo
        ' are all created, so a file that has PdA is assumed to have the other two.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM PdA"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Layout of the PdA table. The state columns Chiuso, Zippato, Firmato, Marcato and
            ' Archiviato are text, and Impronta is a memo.
            Part = "create table PdA (ID counter primary key, IDPdA text(255),Descrizione text(255),Chiuso text(255),Zippato text(255),Firmato text(255),Marcato text(255),Archiviato text(255),Impronta Memo)"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            ' iPdA is created with IDiPdA as int. The next block retypes that column, and it also
            ' adds IDiPdAText.
            Part = "create table iPdA (ID counter primary key, IDiPdA int,ApplicazioneNome text(255),ApplicazioneVersione text(255),ApplicazioneProduttore text(255),PdaID text(255),Tempo memo,FileXML memo,FileChiaro memo,Firmato text(255),Marcato text(255),Archiviato text(255),Impronta Memo)"
            Dim MyCommand22 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader22 As OleDbDataAdapter = MyCommand22.ExecuteScalar
            ' FileGruppo links rows through the text columns IDiPdA and IDPdA. It declares no
            ' foreign keys.
            Part = "create table FileGruppo (ID counter primary key, IDiPdA text(255),FileID text(255),FileImpronta text(255),IDPdA text(255),FileNome text(255),Impronta Memo)"
            Dim MyCommand23 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader23 As OleDbDataAdapter = MyCommand23.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
        ' A newly created iPdA never has IDiPdAText, so a new database also runs this catch. Both
        ' new and older files therefore end with IDiPdA typed as text.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(IDiPdAText) FROM iPdA"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            ' When the probe throws, the connection opened in the Try is still open, because the
            ' Close there is never reached, so this catch can run its commands directly. It leaves
            ' the connection open, and the next block's State check then reuses it.
            Part = "alter table iPdA add column IDiPdAText text(255)"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            ' Changes IDiPdA from the int it was created with to text(255). This must run after
            ' IDiPdAText is added, because both statements depend on the single probe above.
            Part = "alter table iPdA alter column IDiPdA text(255)"
            MyCommand2 = New OleDbCommand(Part, cn)
            MyCommand2.ExecuteScalar()
        End Try
        ' Probes the PdA table, not the column, for FileFirmato. The catch extends both PdA and
        ' iPdA with their file-related columns.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(FileFirmato) FROM PdA"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' PdA already has a Zippato column from its CREATE, so it is not added here.
            Part = "alter table PdA add column FileFirmato memo,NomeFileFirmato text(255),FileMarcato Memo,NomeFileMarcato Text(255),MarcaturaTemporale2 text(255),NomeArchivio text(255)"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            ' iPdA gets the same columns as PdA plus Zippato, which its CREATE did not include.
            Part = "alter table iPdA add column FileFirmato memo,NomeFileFirmato text(255),FileMarcato Memo,NomeFileMarcato Text(255),MarcaturaTemporale2 text(255),NomeArchivio text(255),Zippato text(255)"
            Dim MyCommand22 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader22 As OleDbDataAdapter = MyCommand22.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try


        ' The tables from here on are each keyed by ID and carry IDFattura, which ties their rows
        ' to a record held elsewhere.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaDT"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Stores ProgressivoInvio, FormatoTrasmissione, CodiceDestinatario and the contacts as
            ' text, one row per IDFattura.
            Part = "create table FattureElettronicheIntestazioneSalvaDT (ID counter primary key, IDFattura int,IDPaese text(255),IDCodice text(255),ProgressivoInvio text(255),FormatoTrasmissione text(255),CodiceDestinatario text(255),Telefono text(255),Mail text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
        ' Probe for FattureElettronicheIntestazioneSalvaCP.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaCP"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' The column list matches FtPAIntestazioneCP except for the added IDFattura and a
            ' counter ID. If a column is added to one of the two tables, the other needs it too to
            ' stay aligned.
            Part = "create table FattureElettronicheIntestazioneSalvaCP (ID counter primary key, IDFattura int, IDPaeseCP text(255),IDCodiceCP text(255),CodiceFiscaleCP text(255),PGCP text(255),DenominazioneCP text(255),NomeCP text(255),CognomeCP text(255),TitoloCP text(255), EoriCP text(255), "
            Part = Part & "AlboProf text(255), ProvProf text(255), NumProf text(255), DataProf text(255), RegFisc text(255),"
            Part = Part & "IndirizzoCP text(255), CivicoCP text(255), CAPCP text(255), ComuneCP text(255), ProvinciaCP text(255),NazioneCP text(255),"
            Part = Part & "SO text(255), IndirizzoSO text(255), CivicoSO text(255), CAPSO text(255), "
            Part = Part & "ComuneSO text(255), ProvSO text(255), REA text(255), UfficioREA text(255), NumREA text(255), SpA text(255), SApA text(255), Srl text(255), Capitale text(255), SU text(255), "
            Part = Part & "SL text(255), TelCP text(255), FaxCP text(255), MailCP text(255), RifAmCP text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Probe for FattureElettronicheIntestazioneSalvaRF.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaRF"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' RF, its identity and its tax code are stored as text(255), like the other saved
            ' sections.
            Part = "create table FattureElettronicheIntestazioneSalvaRF (ID counter primary key, IDFattura int,RF text(255), IDPaeseRF text(255),IDCodiceRF text(255), CodiceFiscaleRF text(255),PGRF text(255),DenominazioneRF text(255),NomeRF text(255),CognomeRF text(255),TitoloRF text(255), EoriRF text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Probe for FattureElettronicheIntestazioneSalvaCC.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaCC"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' The CC table combines identity columns with address columns. All of them are text,
            ' built across four string pieces.
            Part = "create table FattureElettronicheIntestazioneSalvaCC (ID counter primary key, IDFattura int, IDPaeseCC text(255),IDCodiceCC text(255),"
            Part = Part & "CodiceFiscaleCC text(255),PGCC text(255),DenominazioneCC text(255),NomeCC text(255),CognomeCC text(255),TitoloCC text(255), EoriCC text(255), "
            Part = Part & "IndirizzoCC text(255), CivicoCC text(255), CAPCC text(255), "
            Part = Part & "ComuneCC text(255), ProvCC text(255), NazioneCC text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try


        ' Probe for FattureElettronicheIntestazioneSalvaTI.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaTI"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' SoggettoEmittente is stored alongside the TI identity columns in the same row.
            Part = "create table FattureElettronicheIntestazioneSalvaTI (ID counter primary key, IDFattura int, TI text(255), IDPaeseTI text(255),IDCodiceTI text(255), CodiceFiscaleTI text(255),PGTI text(255),DenominazioneTI text(255),NomeTI text(255),CognomeTI text(255),TitoloTI text(255), EoriTI text(255), SoggettoEmittente text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' The Corpo tables carry both IDFattura and IDFatt, so each row can be tied to two
        ' separate identifiers.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiGeneraliDG"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Amounts, rates and the date are all text(255), so any arithmetic or date comparison
            ' needs conversion after reading.
            Part = "create table FattureElettronicheCorpoSalvaDatiGeneraliDG (ID counter primary key, IDFattura int, IDFatt int, TipoDocumento text(255), Divisa text(255),Data text(255), Numero text(255),Numerazione text(255),Ritenuta text(255),ImportoRitenuta text(255),AliquotaRitenuta text(255),CausaleRitenuta text(255), Bollo text(255), ImportoTotDocumento text(255),Arrotondamento text(255), Causale text(255), Art73 text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Probe for FattureElettronicheCorpoSalvaDatiGeneraliSM.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiGeneraliSM"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Stores one Tipo, Percentuale and Importo per row.
            Part = "create table FattureElettronicheCorpoSalvaDatiGeneraliSM (ID counter primary key, IDFattura int, IDFatt int, Tipo text(255), Percentuale text(255),Importo text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Probe for FattureElettronicheCorpoSalvaDatiGeneraliCP.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiGeneraliCP"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Percentages and amounts are stored as text here too.
            Part = "create table FattureElettronicheCorpoSalvaDatiGeneraliCP (ID counter primary key, IDFattura int, IDFatt int, Tipo text(255), Importo text(255), Aliquota text(255), Imponibile text(255), AliquotaIVA text(255), Ritenuta text(255), Natura text(255), RifAmministrazione text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Probe for FattureElettronicheCorpoSalvaDatiBeniServiziDL, the widest Corpo table.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziDL"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Line data and summary data share one table, told apart by their column sets. Natura2
            ' and AliquotaIVA sit beside Natura and AliqIva as separate columns.
            Part = "create table FattureElettronicheCorpoSalvaDatiBeniServiziDL (ID counter primary key, IDFattura int, IDFatt int, LineaID text(255), NumLinea text(255), Tipo text(255), Descrizione text(255), Qta text(255), UnMisura text(255), DataInizioPeriodo text(255), DataFinePeriodo text(255), PrezzoUnitario text(255), PrezzoTotale text(255), AliqIva text(255), Ritenuta text(255), Natura text(255), RifAmministrazione text(255), AliquotaIVA text(255), Natura2 text(255), SpeseAccessorie text(255), Arrotondamento text(255), ImponibileImporto text(255), Imposta text(255), EsigibilitaIVA text(255), RifNormativo text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' The CA, SM and DG tables below each carry IDLinea, which is text and relates each row to
        ' a line.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziCA"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Each row holds one Tipo/Valore pair for a line, so one line can have several rows.
            Part = "create table FattureElettronicheCorpoSalvaDatiBeniServiziCA (ID counter primary key, IDFattura int, IDFatt int, IDLinea text(255), Tipo text(255), Valore text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Probe for FattureElettronicheCorpoSalvaDatiBeniServiziSM.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziSM"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Per-line counterpart of DatiGeneraliSM, adding IDLinea.
            Part = "create table FattureElettronicheCorpoSalvaDatiBeniServiziSM (ID counter primary key, IDFattura int, IDFatt int, IDLinea text(255), Tipo text(255), Percentuale text(255), Importo text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Probe for FattureElettronicheCorpoSalvaDatiBeniServiziDG.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziDG"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' References are stored as text in RifTesto, RifNumero and RifData.
            Part = "create table FattureElettronicheCorpoSalvaDatiBeniServiziDG (ID counter primary key, IDFattura int, IDFatt int, IDLinea text(255), Tipo text(255), RifTesto text(255), RifNumero text(255), RifData text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' OA, DCO, DCE, DR and DFC are created with identical layouts. Any change to one layout
        ' needs repeating in the others to keep them interchangeable.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoOA"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' NumLinea is an int here, while IDLinea in the BeniServizi tables is text, so joins
            ' between them need a conversion.
            Part = "create table FattureElettronicheCorpoSalvaDatiRiferimentoOA (ID counter primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Same layout as the OA table, for DCO.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCO"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Same columns as the OA table.
            Part = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDCO (ID counter primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Same layout as the OA table, for DCE.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCE"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Same columns as the OA table.
            Part = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDCE (ID counter primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Same layout as the OA table, for DR.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDR"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Same columns as the OA table.
            Part = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDR (ID counter primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Same layout as the OA table, for DFC.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDFC"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Same columns as the OA table.
            Part = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDFC (ID counter primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Probe for FattureElettronicheCorpoSalvaDatiRiferimentoDSAL.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDSAL"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Only RiferimentoFase is stored per row, besides the two keys.
            Part = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDSAL (ID counter primary key, IDFattura int, IDFatt int, RiferimentoFase text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Probe for FattureElettronicheCorpoSalvaDatiRiferimentoDV.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDV"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Stores Data and TotPercorso as text.
            Part = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDV (ID counter primary key, IDFattura int, IDFatt int, Data text(255), TotPercorso text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' The DDTDDT and DDTDT tables are related through integer columns: DDTID in the first and
        ' IDDDT in the second.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTDDT"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' RifNumLinea is a single text(255) field, so several line references must fit in one
            ' string.
            Part = "create table FattureElettronicheCorpoSalvaDatiDDTDDT (ID counter primary key, IDFattura int, IDFatt int, DDTID int, NumDDT text(255), Data text(255), RifNumLinea text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Probe for FattureElettronicheCorpoSalvaDatiDDTDT.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTDT"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' The widest create statement here, with 30 columns written as one literal string.
            ' Everything except the keys is text(255).
            Part = "create table FattureElettronicheCorpoSalvaDatiDDTDT (ID counter primary key, IDFattura int, IDFatt int, IDDDT int, IDPaese text(255), IDCodice text(255), CodiceFiscale text(255), Denominazione text(255), Nome text(255), Cognome text(255), Titolo text(255), CodEORI text(255), NumLicenzaGuida text(255), MezzoTrasporto text(255), CausaleTrasporto text(255), Numcolli text(255), Descriz text(255), PesoUM text(255), PesoLordo text(255), PesoNetto text(255), DataOraRitiro text(255), DataInizioTrasporto text(255), Resa text(255), Indirizzo text(255), Civico text(255), CAP text(255), Comune text(255), Provincia text(255), Nazione text(255), DataOraConsegna text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Probe for FattureElettronicheCorpoSalvaDatiDDTFP.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTFP"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Holds Numero and Data as text.
            Part = "create table FattureElettronicheCorpoSalvaDatiDDTFP (ID counter primary key, IDFattura int, IDFatt int, Numero text(255), Data text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Probe for FattureElettronicheCorpoSalvaDatiPagamento.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiPagamento"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' The column is spelled OmportoPagamento, and any code that reads or writes it must
            ' use that spelling.
            Part = "create table FattureElettronicheCorpoSalvaDatiPagamento (ID counter primary key, IDFattura int, IDFatt int, CondizioniPagamento text(255), Beneficiario text(255), ModalitaPagamento text(255), DataRifTerminiPagamento text(255), GiorniTerminiPagamento text(255), DataScadenzaPagamento text(255), OmportoPagamento text(255), CodUfficioPostale text(255), CognomeQuietanza text(255), NomeQuietanza text(255), CFQuietanza text(255), TitoloQuietanza text(255), IstitutoFinanziario text(255), IBAN text(255), ABI text(255), CAB text(255), BIC text(255), ScontoPagamentoAnticipato text(255), DataLimitePagamentoAnticipato text(255), PenalitaPagamentoRitardato text(255), DataDecorrenzaPenale text(255), CodicePagamento text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Last step. If any catch above threw, execution never reaches this point, and Using then
        ' closes the connection.
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Part = "SELECT count(*) FROM FattureElettronicheCorpoSalvaAllegati"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim MyReader2 As OleDbDataReader
            MyReader2 = MyCommand2.ExecuteReader()
            MyReader2.Read()
            Dim NumeroFat As Object = MyReader2.Item(0)
            MyReader2.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Allegato is a memo, so attachment content is stored as text rather than binary,
            ' alongside its name, format, compression and description.
            Part = "create table FattureElettronicheCorpoSalvaAllegati(ID counter primary key, IDFattura int, IDFatt int, Allegato memo, NomeAllegato text(255), AlgoritmoDiCompressione text(255), FormatoAllegato text(255), DescrizioneAllegato text(255))"
            Dim MyCommand2 As OleDbCommand = New OleDbCommand(Part, cn)
            Dim Reader2 As OleDbDataAdapter = MyCommand2.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        End Using

    End Sub

End Class
