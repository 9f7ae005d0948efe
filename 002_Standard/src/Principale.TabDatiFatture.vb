' Brings an existing Access database up to the schema the program expects, one step at a time.
' Each step opens its own Jet connection to the file named in TextBox5 and runs a SELECT count
' probe on a table or column. Only when that probe throws does the step create the table or add
' the column, and then give the rows already present a starting value. AggiornaDB001 runs a fixed
' list of such steps in order. The second region moves the same probe pattern into
' CreaTabellaSeManca and AggiungiColonneSeMancano, and the later steps call these helpers with
' their own DDL. On a file that already has the object, a step issues only the probe.
Imports System.Data.OleDb
Imports System.IO.Ports
Imports System.Security.Cryptography
Imports excel = Microsoft.Office.Interop.Excel
Imports System.Drawing.Printing

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "AGGIORNAMENTI DI ARCHIVIO"


    ''' <summary>
    ''' Makes sure CaricoPerRemoto exists. If it is missing, the table is created with a counter
    ''' key, barcode and internal code columns, ten generic text fields, and pairs of status text
    ''' and Date columns for the upload, download, load and synchronisation stages. Column names
    ''' such as DataConerma are created exactly as written, so any query that reads them must use
    ''' the same spelling.
    ''' </summary>
    Private Sub TabCaricoPerRemoto()
        ' The database path is taken from TextBox5 at call time. Each call builds its own
        ' connection, so this step does not depend on any connection another step left open.
        Dim ConnessioneIMP As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim StringaSql As String
        Dim dReader As OleDb.OleDbDataReader
        Dim CMImp As System.Data.OleDb.OleDbCommand
        Dim DaImp As System.Data.OleDb.OleDbDataAdapter
        Dim Impresa As Object
        Try
            ' The state test lets the same open logic run whether or not the connection is already
            ' open. At this point it is always a new, closed connection.
            If ConnessioneIMP.State = ConnectionState.Closed Then
                ConnessioneIMP.Open()
            End If
            ' The count is used only as a probe. When the table is absent, ExecuteReader throws
            ' and control moves to the Catch block. When the table exists, the value read into
            ' Impresa is not used further.
            StringaSql = "SELECT count(*) FROM CaricoPerRemoto"
            CMImp = New OleDb.OleDbCommand(StringaSql, ConnessioneIMP)
            dReader = CMImp.ExecuteReader
            dReader.Read()
            Impresa = dReader(0)
            dReader.Close()
            ' This close is repeated in Finally under an Open test, so closing here first does no
            ' harm.
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        Catch ex As Exception
            ' Any exception from the probe leads here, whatever its cause, and is treated as the
            ' table being absent. If the probe failed because Open itself failed, this Open throws
            ' again and the exception leaves the method after Finally has run.
            If ConnessioneIMP.State = ConnectionState.Closed Then
                ConnessioneIMP.Open()
            End If
            Dim comando3 As OleDbCommand
            Dim dataadapter3 As OleDbDataAdapter
            ' The CREATE statement is built over several lines. Every fragment ends in a comma or
            ' closing parenthesis, so the joined text still separates each column definition.
            StringaSql = "create table CaricoPerRemoto (ID COUNTER primary key, CODBAR text(255), CODINT text(255), Campo1 text(255),"
            StringaSql += "Campo2 text(255), Campo3 text(255), Campo4 text(255), Campo5 text(255), Campo6 text(255), Campo7 text(255),"
            StringaSql += "Campo8 text(255), Campo9 text(255), Campo10 text(255), Nota memo,FornitoreNome text(255), MarchioCE text(255),"
            StringaSql += "Partenza text(255), Destinazione text(255),Nblocco int,Conferma text(255),DataConerma Date,DDTid int,"
            StringaSql += "UploadOL text(255),DataUpload Date,DownloadOL text(255),DataDownload Date,Carico text(255),DataCarico Date,"
            StringaSql += "Sincronizzazione text(255),DataSincronizzazione Date,QTA int,IvaCo int)"
            comando3 = New OleDbCommand(StringaSql, ConnessioneIMP)
            ' ExecuteScalar runs the CREATE TABLE. If Jet rejects it, the exception propagates out
            ' of the method once Finally has closed the connection.
            dataadapter3 = comando3.ExecuteScalar
        Finally
            ' Finally runs on both paths, so the connection is never left open when the method
            ' returns or throws.
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same probe-then-create pattern for FirmaFacile. The created table has a customer ID, an
    ''' expiry Date and three memo columns.
    ''' </summary>
    Private Sub TabFirmaFacile()
        Dim ConnessioneIMP As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim StringaSql As String
        Dim dReader As OleDb.OleDbDataReader
        Dim CMImp As System.Data.OleDb.OleDbCommand
        Dim DaImp As System.Data.OleDb.OleDbDataAdapter
        Dim Impresa As Object
        Try
            If ConnessioneIMP.State = ConnectionState.Closed Then
                ConnessioneIMP.Open()
            End If
            StringaSql = "SELECT count(*) FROM FirmaFacile"
            CMImp = New OleDb.OleDbCommand(StringaSql, ConnessioneIMP)
            dReader = CMImp.ExecuteReader
            dReader.Read()
            Impresa = dReader(0)
            dReader.Close()
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        Catch ex As Exception
            If ConnessioneIMP.State = ConnectionState.Closed Then
                ConnessioneIMP.Open()
            End If
            Dim comando3 As OleDbCommand
            Dim dataadapter3 As OleDbDataAdapter
            ' Runs only when the count on FirmaFacile failed, so an existing table and its rows
            ' are never touched.
            StringaSql = "create table FirmaFacile (ID COUNTER primary key, IDCliente int, DataScadenza Date, Firma Memo, DocF Memo, DocR Memo)"
            comando3 = New OleDbCommand(StringaSql, ConnessioneIMP)
            dataadapter3 = comando3.ExecuteScalar
        Finally
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs four independent probes in sequence, each in its own Try block. A file that has some of
    ''' the four tables gets only the missing ones. The two list tables are created with identical
    ''' column lists. The two remaining tables are handed to DuplicaTabella with Table20 as the
    ''' first argument.
    ''' </summary>
    Private Sub TabVerificaInventario()
        Dim ConnessioneIMP As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim StringaSql As String
        Dim dReader As OleDb.OleDbDataReader
        Dim CMImp As System.Data.OleDb.OleDbCommand
        Dim DaImp As System.Data.OleDb.OleDbDataAdapter
        Dim Impresa As Object
        Try
            If ConnessioneIMP.State = ConnectionState.Closed Then
                ConnessioneIMP.Open()
            End If
            StringaSql = "SELECT count(*) FROM VerificaInventarioElenchi"
            CMImp = New OleDb.OleDbCommand(StringaSql, ConnessioneIMP)
            dReader = CMImp.ExecuteReader
            dReader.Read()
            Impresa = dReader(0)
            dReader.Close()
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        Catch ex As Exception
            If ConnessioneIMP.State = ConnectionState.Closed Then
                ConnessioneIMP.Open()
            End If
            Dim comando3 As OleDbCommand
            Dim dataadapter3 As OleDbDataAdapter
            ' VerificaInventarioElenchi and VerificaControlloElenchi, created in the next block,
            ' share this exact definition.
            StringaSql = "create table VerificaInventarioElenchi (ID COUNTER primary key, NomeElenco text(255), DataElenco Date, NumeroElenco Int)"
            comando3 = New OleDbCommand(StringaSql, ConnessioneIMP)
            dataadapter3 = comando3.ExecuteScalar
        Finally
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        End Try

        ' The same connection object is reused. The previous Finally has closed it, so this block
        ' reopens it before probing.
        Try
            If ConnessioneIMP.State = ConnectionState.Closed Then
                ConnessioneIMP.Open()
            End If
            StringaSql = "SELECT count(*) FROM VerificaControlloElenchi"
            CMImp = New OleDb.OleDbCommand(StringaSql, ConnessioneIMP)
            dReader = CMImp.ExecuteReader
            dReader.Read()
            Impresa = dReader(0)
            dReader.Close()
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        Catch ex As Exception
            If ConnessioneIMP.State = ConnectionState.Closed Then
                ConnessioneIMP.Open()
            End If
            Dim comando3 As OleDbCommand
            Dim dataadapter3 As OleDbDataAdapter
            StringaSql = "create table VerificaControlloElenchi (ID COUNTER primary key, NomeElenco text(255), DataElenco Date, NumeroElenco Int)"
            comando3 = New OleDbCommand(StringaSql, ConnessioneIMP)
            dataadapter3 = comando3.ExecuteScalar
        Finally
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        End Try


        ' A missing VerificaInventarioBase is not created with DDL here. The Catch block passes
        ' the work to DuplicaTabella instead.
        Try
            If ConnessioneIMP.State = ConnectionState.Closed Then
                ConnessioneIMP.Open()
            End If
            StringaSql = "SELECT count(*) FROM VerificaInventarioBase"
            CMImp = New OleDb.OleDbCommand(StringaSql, ConnessioneIMP)
            dReader = CMImp.ExecuteReader
            dReader.Read()
            Impresa = dReader(0)
            dReader.Close()
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        Catch ex As Exception
            ' Unlike the other Catch blocks, this one does not reopen ConnessioneIMP. Any database
            ' work for the copy happens inside DuplicaTabella.
            DuplicaTabella("Table20", "VerificaInventarioBase")
        Finally
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        End Try

        ' The same handling as the previous block, with VerificaInventarioControllo as the target
        ' name.
        Try
            If ConnessioneIMP.State = ConnectionState.Closed Then
                ConnessioneIMP.Open()
            End If
            StringaSql = "SELECT count(*) FROM VerificaInventarioControllo"
            CMImp = New OleDb.OleDbCommand(StringaSql, ConnessioneIMP)
            dReader = CMImp.ExecuteReader
            dReader.Read()
            Impresa = dReader(0)
            dReader.Close()
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        Catch ex As Exception
            DuplicaTabella("Table20", "VerificaInventarioControllo")
        Finally
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Adds ProgressivoInvio to DatiFatture when it is missing. The probe uses count on the column
    ''' itself, so an unknown column makes the query fail even when the table exists and has rows.
    ''' </summary>
    Private Sub TabDatiFatturazioneProgressivo()
        Dim ConnessioneProgressivo As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim comando As OleDbCommand
        Dim dataadapter As OleDbDataAdapter
        Dim StringaSql As String
        Dim dReader As OleDbDataReader
        Try
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            StringaSql = "SELECT count(ProgressivoInvio) FROM DatiFatture"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dReader = comando.ExecuteReader()
            dReader.Read()
            Dim Elaborazione = dReader(0)
            dReader.Close()
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        Catch ex As Exception
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            ' Only the column is added here. The column definition has no DEFAULT, so the UPDATE
            ' that follows is what fills the existing rows.
            StringaSql = "alter table DatiFatture add column ProgressivoInvio text(255)"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dataadapter = comando.ExecuteScalar
            ' Gives every existing invoice an empty string instead of Null. For example, with
            ' three rows in DatiFatture, all three read '' for ProgressivoInvio after this runs.
            StringaSql = "UPDATE DatiFatture SET ProgressivoInvio=''"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            comando.ExecuteScalar()
        Finally
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds the three REA columns to IntestazioneFattura, each behind its own probe. A file that
    ''' already has REAUfficio but lacks REANumero gets only REANumero and REAStatoLiquidazione.
    ''' </summary>
    Private Sub TabDatiFattureREAIntestazione()
        Dim ConnessioneProgressivo As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim comando As OleDbCommand
        Dim dataadapter As OleDbDataAdapter
        Dim StringaSql As String
        Dim dReader As OleDbDataReader
        Try
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            StringaSql = "SELECT count(REAUfficio) FROM IntestazioneFattura"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dReader = comando.ExecuteReader()
            dReader.Read()
            Dim Elaborazione = dReader(0)
            dReader.Close()
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        Catch ex As Exception
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            ' REAUfficio is limited to two characters. Any value written to it later must fit that
            ' width, or Jet rejects the write.
            StringaSql = "alter table IntestazioneFattura add column REAUfficio text(2)"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dataadapter = comando.ExecuteScalar
            StringaSql = "UPDATE IntestazioneFattura SET REAUfficio=''"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            comando.ExecuteScalar()
        Finally
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        End Try

        Try
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            StringaSql = "SELECT count(REANumero) FROM IntestazioneFattura"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dReader = comando.ExecuteReader()
            dReader.Read()
            Dim Elaborazione = dReader(0)
            dReader.Close()
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        Catch ex As Exception
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            ' REANumero is created with a width of 20 characters and starts empty on existing
            ' rows.
            StringaSql = "alter table IntestazioneFattura add column REANumero text(20)"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dataadapter = comando.ExecuteScalar
            StringaSql = "UPDATE IntestazioneFattura SET REANumero=''"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            comando.ExecuteScalar()
        Finally
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        End Try

        Try
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            StringaSql = "SELECT count(REAStatoLiquidazione) FROM IntestazioneFattura"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dReader = comando.ExecuteReader()
            dReader.Read()
            Dim Elaborazione = dReader(0)
            dReader.Close()
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        Catch ex As Exception
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            ' Unlike the other two REA columns, this one is filled with 'LS' on existing rows
            ' rather than an empty string. The value fits the two-character width.
            StringaSql = "alter table IntestazioneFattura add column REAStatoLiquidazione text(2)"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dataadapter = comando.ExecuteScalar
            StringaSql = "UPDATE IntestazioneFattura SET REAStatoLiquidazione='LS'"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            comando.ExecuteScalar()
        Finally
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same three REA column additions on DatiFatture, with the same widths and starting
    ''' values as the IntestazioneFattura step above. Both tables therefore end up with matching REA
    ''' columns.
    ''' </summary>
    Private Sub TabDatiFattureREA()
        Dim ConnessioneProgressivo As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim comando As OleDbCommand
        Dim dataadapter As OleDbDataAdapter
        Dim StringaSql As String
        Dim dReader As OleDbDataReader
        Try
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            StringaSql = "SELECT count(REAUfficio) FROM DatiFatture"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dReader = comando.ExecuteReader()
            dReader.Read()
            Dim Elaborazione = dReader(0)
            dReader.Close()
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        Catch ex As Exception
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            StringaSql = "alter table DatiFatture add column REAUfficio text(2)"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dataadapter = comando.ExecuteScalar
            StringaSql = "UPDATE DatiFatture SET REAUfficio=''"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            comando.ExecuteScalar()
        Finally
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        End Try

        ' This probe is separate from the REAUfficio one, so it still runs when that block added
        ' its column or found it present.
        Try
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            StringaSql = "SELECT count(REANumero) FROM DatiFatture"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dReader = comando.ExecuteReader()
            dReader.Read()
            Dim Elaborazione = dReader(0)
            dReader.Close()
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        Catch ex As Exception
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            StringaSql = "alter table DatiFatture add column REANumero text(20)"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dataadapter = comando.ExecuteScalar
            StringaSql = "UPDATE DatiFatture SET REANumero=''"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            comando.ExecuteScalar()
        Finally
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        End Try

        Try
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            StringaSql = "SELECT count(REAStatoLiquidazione) FROM DatiFatture"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dReader = comando.ExecuteReader()
            dReader.Read()
            Dim Elaborazione = dReader(0)
            dReader.Close()
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        Catch ex As Exception
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            StringaSql = "alter table DatiFatture add column REAStatoLiquidazione text(2)"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dataadapter = comando.ExecuteScalar
            ' Existing invoices start with 'LS', the same starting value used for
            ' IntestazioneFattura.
            StringaSql = "UPDATE DatiFatture SET REAStatoLiquidazione='LS'"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            comando.ExecuteScalar()
        Finally
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds Numerazione to DDT with a DEFAULT of a single space.
    ''' </summary>
    Private Sub TabDDTnumerazione()
        Dim ConnessioneProgressivo As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim comando As OleDbCommand
        Dim dataadapter As OleDbDataAdapter
        Dim StringaSql As String
        Dim dReader As OleDbDataReader
        Try
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            StringaSql = "SELECT count(Numerazione) FROM DDT"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dReader = comando.ExecuteReader()
            dReader.Read()
            Dim Elaborazione = dReader(0)
            dReader.Close()
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        Catch ex As Exception
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            ' The DEFAULT applies to rows inserted from now on. The UPDATE that follows sets the
            ' rows already in DDT to the same single space, so old and new rows hold the same
            ' value.
            StringaSql = "alter table DDT add column Numerazione text(50) DEFAULT ' '"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dataadapter = comando.ExecuteScalar
            StringaSql = "UPDATE DDT SET Numerazione=' '"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            comando.ExecuteScalar()
        Finally
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds BarcodeDX and BarcodeSX to LentineScheda as a pair. Only BarcodeDX is probed, so a file
    ''' that already has BarcodeDX gets nothing here, whatever the state of BarcodeSX.
    ''' </summary>
    Private Sub TabLAC_BarCode()
        Dim ConnessioneProgressivo As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim comando As OleDbCommand
        Dim comando2 As OleDbCommand
        Dim comando3 As OleDbCommand
        Dim comando4 As OleDbCommand
        Dim dataadapter As OleDbDataAdapter
        Dim dataadapter2 As OleDbDataAdapter
        Dim dataadapter3 As OleDbDataAdapter
        Dim dataadapter4 As OleDbDataAdapter
        Dim StringaSql As String
        Dim dReader As OleDbDataReader
        Try
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            StringaSql = "SELECT count(BarcodeDX) FROM LentineScheda"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dReader = comando.ExecuteReader()
            dReader.Read()
            Dim Elaborazione = dReader(0)
            dReader.Close()
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        Catch ex As Exception
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            ' The two columns are added and filled in sequence. If any of these four commands
            ' throws, the ones after it do not run, and the exception leaves the method.
            StringaSql = "alter table LentineScheda add column BarcodeDX text(255)"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dataadapter = comando.ExecuteScalar
            StringaSql = "UPDATE LentineScheda SET BarcodeDX=''"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            comando.ExecuteScalar()
            ' BarcodeSX is added only inside this Catch, so it depends on the BarcodeDX probe
            ' having failed.
            StringaSql = "alter table LentineScheda add column BarcodeSX text(255)"
            comando2 = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dataadapter2 = comando2.ExecuteScalar
            StringaSql = "UPDATE LentineScheda SET BarcodeSX=''"
            comando2 = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            comando2.ExecuteScalar()
        Finally
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs the update steps in this fixed order on the file named in TextBox5. The shown steps let
    ''' exceptions from their create or alter commands escape. When that happens, AggiornaDB001
    ''' stops there and the steps listed after it do not run in that pass.
    ''' </summary>
    Private Sub AggiornaDB001()
        TabFidelity()
        Tab21Punti()
        TabLentineScheda()
        TabFatture()
        TabScadenzario()
        TabVisite()
        TabFornitori()
        TabOrdinazioni()
        TabFattureR()
        TabFattureR2()
        TabFattureR3()
        TabRicFisc()
        TabReteOnLine()
        TabAGG()
        TabAllarme()
        TabNumeroV()
        TabPrivacy()
        TabVisiteTI()
        TabFattPrez3()
        TabTab03RF()
        Tab19Client()
        TORVALIOOpzioni()
        TabTab03RF2()
        TabMaterialeDistinct()
        TabCodaStampaCodBar()
        TabStatCli()
        TabMaterialeIVAconsigliata()
        TabIvaFatture()
        TabIvaFattureR()
        TabIvaRicFisc()
        TabIvaOrdinazioni()
        TabIvaPreventivi()
        Tab19ModuloMOD2()
        TabFatturaIvaPerCassa()
        TabAGGxAGG()
        TabAGGxListini()
        TabPermessoListini()
        TabFattureMarchioCE()

        ' Steps from here on run after the first block has finished, so any of them can rely on
        ' tables that the first block creates.
        TabModPointFidelity()
        TabMercePeso()
        TabImmaginiCliente()
        TabOrdinazioniconsegna()
        TabMerceOrdinata()
        TabMerceOrdinata2()
        TabMerceOrdinata3()
        TabContOrdinIDMerce()
        TabMercePrenotata()
        TabMercePrenotata2()
        TabStoricoListaVendite()
        TabOrdinazioniGiorniConsegna()
        TabPrimaVolta()
        TabAGGxyz()
        TabNumeroAssistenza()
        TabFtPa()
        ' These two steps are called through the FatturePA12 and FatturePR12 members rather than
        ' directly on Principale.
        FatturePA12.TabFtPa12()
        FatturePR12.TabFtPr12()
        TabDateListini()
        TabVolantini()
        TabOfferteVolantini()
        TabVolantiniTot()
        TabContenutoVolantini()
        TabBAdvisor()
        TabManuale()
        ' The shown steps from here to TabFattureRicevuteTipoSpesa all go through
        ' CreaTabellaSeManca or AggiungiColonneSeMancano, so each one issues only its probe on an
        ' up-to-date file.
        TabFatturePagata()
        TabContiPD()
        TabParitiaDoppia()
        TabRagContiPD()
        TabSottoRagContiPD()
        ' The four StoricoListaVendite column steps run before TabSistemaTSGestione. The
        ' StoricoListaVenditeVariazione table that step creates repeats those columns by name.
        TabStoricoListaVenditeModPag()
        TabProtocollo()
        TabListiniSconto()
        TabNovità()
        TabStoricoListaVenditeScontrini()
        TabStoricoListaVenditeTesseraSanitaria()
        TabFattureRicevuteTipoSpesa()

        ' Telefono, Provincia and Comune are added here, before the Sistema TS steps that follow.
        TabDatiFattureTelefono_PR()
        TabSistemaTSdati()
        TabSistemaTSGestione()
        TabMerceMarchioCE()
        TABInvioDaXML()
        TABRCHTouchMe()

        ' FixVenditeGestione appears twice in this list, here and again after the Ditron and XML
        ' steps, so it runs twice in every pass.
        FixVenditeGestione()
        ' TABSmartyEPM and TABBigIITouch each create a Storico table with the same column list as
        ' StoricoTempRCHTouchMe above. Only the table names differ.
        TABSmartyEPM()
        ' TABOpzioniCassa adds NumeroCassa to StoricoListaVendite, which completes the set of sale
        ' columns that StoricoListaVenditeVariazione repeats.
        TABOpzioniCassa()
        TABBigIITouch()
        TABNettuna700()

        TABPazzaglia()

        TABDitronNesso()
        TABDitronQuadra()
        TABXMLMultiplo()

        FixVenditeGestione()

        TABCustomKUBEF()
        TABMCTOverGlobe()
        TABDitronMI320EJ()
        TABDitronProgress()
        TABNettuna300()
        TABScontriniXLS()
        TABHondaRCH()
        TABWINCORNIXDORFLINK()
        TABNettuna250()
        TABNettuna3000()
        TABChicago3i()
        TABNettunaJet()
        TABNettuna600()
        TABNettuna7000()
        TABCorisTechzero5()
        TABNettuna7000p()
        TABSystemConnectionElegance()
        TABDitronRS40EJ()
        TABRCHGlobe()
        TABMicrelecM110()
        TABRCHTILL()
        TABMIAMIecr3i()
        TABMCTOverTouch()
        TABMicrelecMi310()

        TABPagAntFix()

        TABFileXMLEsportato()

        TabVisiteOcchioDominante()
        TabLAC()
        TabDettaglioMontatura()
        TabProveLAC()
    End Sub
#End Region
#Region "AGGIORNAMENTI DI ARCHIVIO 2"

    ''' <summary>
    ''' Adds the Pagata flag ('SI'/'NO', read by PartitaDoppia) to Fatture, FattureR and
    ''' RicevuteFiscali. Each table is probed on its own.
    ''' </summary>
    Private Sub TabFatturePagata()
        ' The three calls are independent. Each table gets its own probe, so a file where only
        ' Fatture already has Pagata still gets the column in FattureR and RicevuteFiscali.
        ' DEFAULT 'NO' covers rows inserted later, and the UPDATE covers the rows already present.
        AggiungiColonneSeMancano("Fatture", "Pagata", New String() {"Pagata text(255) DEFAULT 'NO'"}, "UPDATE Fatture SET Pagata='NO'")
        AggiungiColonneSeMancano("FattureR", "Pagata", New String() {"Pagata text(255) DEFAULT 'NO'"}, "UPDATE FattureR SET Pagata='NO'")
        AggiungiColonneSeMancano("RicevuteFiscali", "Pagata", New String() {"Pagata text(255) DEFAULT 'NO'"}, "UPDATE RicevuteFiscali SET Pagata='NO'")
    End Sub

    ''' <summary>
    ''' Creates ContiPD, the accounts of the double-entry book (PartitaDoppia reads it by position:
    ''' ID, Descrizione, Piva, CODFISC, IBAN, TIPOLOGIA, IDRag, IDSRag).
    ''' </summary>
    Private Sub TabContiPD()
        ' The Boolean result is not needed here, because no seed row follows the creation.
        CreaTabellaSeManca("ContiPD", "create table ContiPD (ID COUNTER primary key, Descrizione text(255), Piva text(255), CODFISC text(255), IBAN text(255), TIPOLOGIA text(255), IDRag int, IDSRag int)")
    End Sub

    ''' <summary>
    ''' Creates RagContiPD, the account groups (ID, Descrizione).
    ''' </summary>
    Private Sub TabRagContiPD()
        CreaTabellaSeManca("RagContiPD", "create table RagContiPD (ID COUNTER primary key, Descrizione text(255))")
    End Sub

    ''' <summary>
    ''' Creates SottoRagContiPD, the account subgroups (ID, Descrizione).
    ''' </summary>
    Private Sub TabSottoRagContiPD()
        CreaTabellaSeManca("SottoRagContiPD", "create table SottoRagContiPD (ID COUNTER primary key, Descrizione text(255))")
    End Sub

    ''' <summary>
    ''' Creates Protocollo, the register of the documents taken in and sent out.
    ''' </summary>
    Private Sub TabProtocollo()
        ' Numero and Anno are separate int columns, so a protocol number is only meaningful
        ' together with its year.
        CreaTabellaSeManca("Protocollo", "create table Protocollo (ID COUNTER primary key, Numero int, Anno int, Data Date, Tipologia text(255), Mittente text(255), Destinatario text(255), Oggetto text(255), Note memo)")
    End Sub

    ''' <summary>
    ''' Creates ListiniSconto, the discount percentage on the price lists of each supplier.
    ''' </summary>
    Private Sub TabListiniSconto()
        ' Percentuale is a double, so fractional discounts such as 12.5 can be stored as they are.
        CreaTabellaSeManca("ListiniSconto", "create table ListiniSconto (ID COUNTER primary key, IDFornitore int, Percentuale double)")
    End Sub

    ''' <summary>
    ''' Creates Novità, which remembers the news already shown (Codice, Visualizzato 0/1).
    ''' </summary>
    Private Sub TabNovità()
        ' The same name, including the accented letter, is used in both the probe and the CREATE,
        ' so the probe finds the table after the first run.
        CreaTabellaSeManca("Novità", "create table Novità (ID COUNTER primary key, Codice text(255), Visualizzato int)")
    End Sub

    ''' <summary>
    ''' Adds ModPag (payment method) to StoricoListaVendite; existing sales were cash.
    ''' </summary>
    Private Sub TabStoricoListaVenditeModPag()
        ' Existing sales get 'Contanti'. The definition has no DEFAULT, so rows inserted
        ' afterwards without a ModPag value hold Null.
        AggiungiColonneSeMancano("StoricoListaVendite", "ModPag", New String() {"ModPag text(255)"}, "UPDATE StoricoListaVendite SET ModPag='Contanti'")
    End Sub

    ''' <summary>
    ''' Adds the receipt number and the customer to StoricoListaVendite.
    ''' </summary>
    Private Sub TabStoricoListaVenditeScontrini()
        ' Only NumScontrino is probed, and IDCliente is added with it. On a file that has neither,
        ' the two ALTERs run in order and then a single UPDATE sets '' and 0 on every existing
        ' sale. A file that already has NumScontrino is left as it is.
        AggiungiColonneSeMancano("StoricoListaVendite", "NumScontrino", New String() {"NumScontrino text(255)", "IDCliente int"}, "UPDATE StoricoListaVendite SET NumScontrino='', IDCliente=0")
    End Sub

    ''' <summary>
    ''' Adds the health card code (TesseraSanitaria) to StoricoListaVendite.
    ''' </summary>
    Private Sub TabStoricoListaVenditeTesseraSanitaria()
        ' A missing TesseraSanitaria column starts as an empty string on every existing sale.
        AggiungiColonneSeMancano("StoricoListaVendite", "TesseraSanitaria", New String() {"TesseraSanitaria text(255)"}, "UPDATE StoricoListaVendite SET TesseraSanitaria=''")
    End Sub

    ''' <summary>
    ''' Adds the Sistema TS expense type (TipoSpesa, e.g. AD) of each sold item to
    ''' StoricoListaVendite; existing sales are medical devices (AD).
    ''' </summary>
    Private Sub TabFattureRicevuteTipoSpesa()
        ' Every existing sale is marked AD. The definition has no DEFAULT, so later inserts must
        ' set TipoSpesa themselves.
        AggiungiColonneSeMancano("StoricoListaVendite", "TipoSpesa", New String() {"TipoSpesa text(255)"}, "UPDATE StoricoListaVendite SET TipoSpesa='AD'")
    End Sub

    ''' <summary>
    ''' Adds Telefono, Provincia and Comune to DatiFatture and to IntestazioneFattura, before the
    ''' REA columns that AggiornaDB002 adds after them.
    ''' </summary>
    Private Sub TabDatiFattureTelefono_PR()
        ' The Telefono probe decides all three columns for DatiFatture. One UPDATE then clears all
        ' three on the existing rows.
        AggiungiColonneSeMancano("DatiFatture", "Telefono", New String() {"Telefono text(255)", "Provincia text(255)", "Comune text(255)"}, "UPDATE DatiFatture SET Telefono='', Provincia='', Comune=''")
        ' IntestazioneFattura is probed separately, so the two tables are updated independently of
        ' each other.
        AggiungiColonneSeMancano("IntestazioneFattura", "Telefono", New String() {"Telefono text(255)", "Provincia text(255)", "Comune text(255)"}, "UPDATE IntestazioneFattura SET Telefono='', Provincia='', Comune=''")
    End Sub

    ''' <summary>
    ''' Creates SistemaTSdati (the owner's Sistema TS credentials) and SistemaTSOpzioni (the expense
    ''' types offered, read by position 1-12), with its single row: the options screen only
    ''' updates it.
    ''' </summary>
    Private Sub TabSistemaTSdati()
        ' The return value is ignored here, because SistemaTSdati gets no starting row.
        CreaTabellaSeManca("SistemaTSdati", "create table SistemaTSdati (ID COUNTER primary key, CodiceFiscale text(255), PartitaIVA text(255), CodiceRegione text(255), CodiceASL text(255), CodiceSSA text(255), SistemaTSusername text(255), SistemaTSpassword text(255), PinCode text(255))")
        ' The seed row is written only on the call that creates the table, so running this step
        ' again never adds a second row. In the twelve zero-or-one values, only OptAD, the sixth
        ' column, starts at 1.
        If CreaTabellaSeManca("SistemaTSOpzioni", "create table SistemaTSOpzioni (ID COUNTER primary key, OptTK int, OptFC int, OptFV int, OptSV int, OptSP int, OptAD int, OptAS int, OptSR int, OptCT int, OptPI int, OptIC int, OptAA int)") Then
            Dim ConnessioneIMP As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
            ' These lines have no Try block. If the open or the insert throws, the exception
            ' leaves the method and stops the AggiornaDB001 pass.
            ConnessioneIMP.Open()
            Dim CMImp As New OleDb.OleDbCommand("INSERT INTO SistemaTSOpzioni (OptTK,OptFC,OptFV,OptSV,OptSP,OptAD,OptAS,OptSR,OptCT,OptPI,OptIC,OptAA) VALUES (0,0,0,0,0,1,0,0,0,0,0,0)", ConnessioneIMP)
            CMImp.ExecuteScalar()
            ConnessioneIMP.Close()
        End If
    End Sub

    ''' <summary>
    ''' Creates the tables of the Sistema TS sendings: SistemaTSGestione (one row per operation),
    ''' SistemaTSEsito (the answers), SistemaTSRimborso (refunds) and StoricoListaVenditeVariazione
    ''' (the items of a changed receipt).
    ''' </summary>
    Private Sub TabSistemaTSGestione()
        ' The four creations are independent. Any subset of the tables can be missing, and only
        ' those are created.
        CreaTabellaSeManca("SistemaTSGestione", "create table SistemaTSGestione (ID COUNTER primary key, TipoDiOperazione text(255), DataOperazione Date, CodiceFiscale text(255), TipoDocumento text(255), IDDocumento int, PagAnticipato text(255), IDEsito int, DataPagamento Date)")
        CreaTabellaSeManca("SistemaTSEsito", "create table SistemaTSEsito (ID COUNTER primary key, Protocollo text(255), Descrizione memo, DataEsito Date, CodiceEsito text(255), CodiceErrore text(255), FileAllegato text(255), CodER memo, DesER memo)")
        CreaTabellaSeManca("SistemaTSRimborso", "create table SistemaTSRimborso (ID COUNTER primary key, IDDocInvio int, IDDocRimborso int, TipoDocRimborso text(255), DataRimborso Date, NumCassaRimborso text(255), NumDocRimborso text(255), Piva text(255))")
        ' Besides IDOperazione, this table repeats sale columns by name: IDMerce, Qta,
        ' PrezzoUnitario, and the ModPag, NumScontrino, IDCliente, TesseraSanitaria, TipoSpesa and
        ' NumeroCassa columns that the StoricoListaVendite steps add.
        CreaTabellaSeManca("StoricoListaVenditeVariazione", "create table StoricoListaVenditeVariazione (ID COUNTER primary key, IDOperazione int, IDMerce int, Descrizione text(255), Qta int, PrezzoUnitario double, CodiceInterno text(255), CH text, IVA text, DataLista date, ModPag text(255), NumScontrino text(255), IDCliente int, TesseraSanitaria text(255), TipoSpesa text(255), NumeroCassa text(255))")
    End Sub

    ''' <summary>
    ''' Adds the CE mark flag (SI/NO, read at 19) to Merce.
    ''' </summary>
    Private Sub TabMerceMarchioCE()
        ' As with Pagata, the DEFAULT covers future rows and the UPDATE sets 'NO' on every item
        ' already in Merce.
        AggiungiColonneSeMancano("Merce", "MarchioCE", New String() {"MarchioCE text(255) DEFAULT 'NO'"}, "UPDATE Merce SET MarchioCE='NO'")
    End Sub

    ''' <summary>
    ''' Creates SistemaTSXMLEsportato, where the documents already sent as XML are marked.
    ''' </summary>
    Private Sub TABInvioDaXML()
        ' A document is identified here by the pair TipoDocumento and IDDocumento, so the same ID
        ' can appear once for each document type.
        CreaTabellaSeManca("SistemaTSXMLEsportato", "create table SistemaTSXMLEsportato (ID COUNTER primary key, TipoDocumento text(255), IDDocumento int)")
    End Sub

    ''' <summary>
    ''' Like TABPazzaglia: the Storico table of the RCH Touch Me register.
    ''' </summary>
    Private Sub TABRCHTouchMe()
        ' The ten columns are the same in all three register tables, so code that writes one of
        ' them can write the others by changing only the table name.
        CreaTabellaSeManca("StoricoTempRCHTouchMe", "create table StoricoTempRCHTouchMe (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))")
    End Sub

    ''' <summary>
    ''' Like TABPazzaglia: the Storico table of the Smarty EPM register.
    ''' </summary>
    Private Sub TABSmartyEPM()
        CreaTabellaSeManca("StoricoTempSmartyEPM", "create table StoricoTempSmartyEPM (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))")
    End Sub

    ''' <summary>
    ''' Like TABPazzaglia: the Storico table of the Big II Touch register.
    ''' </summary>
    Private Sub TABBigIITouch()
        CreaTabellaSeManca("StoricoTempBigIITouch", "create table StoricoTempBigIITouch (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))")
    End Sub

    ''' <summary>
    ''' The cash register options: OpzioniCassa holds the default register (CaricaCassa reads the
    ''' last row, the save only updates it, so one empty row is written), SistemaTSCassa the device
    ''' numbers, and StoricoListaVendite gets the register number of each sale.
    ''' </summary>
    Private Sub TABOpzioniCassa()
        ' The empty seed row is inserted only when OpzioniCassa has just been created. On later
        ' runs the probe succeeds, the call returns False and no second row is added.
        If CreaTabellaSeManca("OpzioniCassa", "create table OpzioniCassa (ID COUNTER primary key, NomeCassa text(255))") Then
            Dim ConnessioneIMP As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
            ConnessioneIMP.Open()
            Dim CMImp As New OleDb.OleDbCommand("INSERT INTO OpzioniCassa (NomeCassa) VALUES ('')", ConnessioneIMP)
            CMImp.ExecuteScalar()
            ConnessioneIMP.Close()
        End If
        ' Runs whether or not OpzioniCassa was created in this pass, because its own probe
        ' decides.
        CreaTabellaSeManca("SistemaTSCassa", "create table SistemaTSCassa (ID COUNTER primary key, NumeroCassa text(255))")
        ' Existing sales get an empty register number, not Null.
        AggiungiColonneSeMancano("StoricoListaVendite", "NumeroCassa", New String() {"NumeroCassa text(255)"}, "UPDATE StoricoListaVendite SET NumeroCassa=''")
    End Sub

    ''' <summary>
    ''' Creates the tables of the eye doctor's patient record (SchedaPaziente), in the column order
    ''' the record reads them by position, and the stamp row ID=0 that the print settings update.
    ''' </summary>
    Private Sub TabOculista()
        ' Builds the column lists as strings in loops and then creates each table through
        ' CreaTabellaSeManca. The loop order fixes the column order of each table.
        Dim Curva As String = ""
        ' Curva gets 2 eyes × 2 types × 24 hours = 96 columns, ordered OD-V 00..23, OD-T, OS-V,
        ' OS-T. Reordering these loops reorders the columns.
        For Each Occhio As String In New String() {"OD", "OS"}
            For Each Tipo As String In New String() {"V", "T"}
                For Ora As Integer = 0 To 23
                    ' The format "00" pads the hour to two digits, so hour 7 gives [07V_OD]. The
                    ' brackets are needed because these names begin with a digit.
                    Curva &= ", [" & Ora.ToString("00") & Tipo & "_" & Occhio & "] text(255)"
                Next
            Next
        Next
        ' For each eye, Ref_Visus_Naturale comes first, then 4 fields × 4 distances, for example
        ' Ref_Sfera_L_OD. That gives 17 columns per eye and 34 in total.
        Dim Refrazione As String = ""
        For Each Occhio As String In New String() {"OD", "OS"}
            Refrazione &= ", Ref_Visus_Naturale_" & Occhio & " text(255)"
            For Each Campo As String In New String() {"Visus", "Sfera", "Cilindro", "Asse"}
                For Each Distanza As String In New String() {"L", "M", "V", "LAC"}
                    Refrazione &= ", Ref_" & Campo & "_" & Distanza & "_" & Occhio & " text(255)"
                Next
            Next
        Next
        ' LIU gives 2 × 4 × 3 = 24 columns. LP skips Visus and gives 2 × 3 × 3 = 18, for example
        ' LP_Sfera_V_OS.
        For Each Prefisso As String In New String() {"LIU", "LP"}
            For Each Occhio As String In New String() {"OD", "OS"}
                For Each Campo As String In New String() {"Visus", "Sfera", "Cilindro", "Asse"}
                    ' Continue For applies to the innermost enclosing loop, the Campo loop. It
                    ' skips only the Visus field for LP and moves on to Sfera.
                    If Prefisso = "LP" And Campo = "Visus" Then Continue For
                    For Each Distanza As String In New String() {"L", "M", "V"}
                        Refrazione &= ", " & Prefisso & "_" & Campo & "_" & Distanza & "_" & Occhio & " text(255)"
                    Next
                Next
            Next
        Next
        ' Each eye and field gets a Miosi column followed by a Cicloplegia column, for 2 × 3 × 2 =
        ' 12 columns.
        For Each Occhio As String In New String() {"OD", "OS"}
            For Each Campo As String In New String() {"Sfera", "Cilindro", "Asse"}
                Refrazione &= ", AUT_" & Campo & "_Miosi_" & Occhio & " text(255), AUT_" & Campo & "_Cicloplegia_" & Occhio & " text(255)"
            Next
        Next
        Refrazione &= ", CHE_K1_OD text(255), CHE_K2_OD text(255), CHE_K1_OS text(255), CHE_K2_OS text(255), Nota1 memo, DP text(255)"
        ' Obiettivo adds 2 eyes × 9 fields = 18 memo columns, all OD columns first and then all OS
        ' columns.
        Dim Obiettivo As String = ""
        For Each Occhio As String In New String() {"OD", "OS"}
            For Each Campo As String In New String() {"Annesi", "Congiuntiva", "Cornea", "Camera_anteriore", "Iride", "Pupilla", "Cristallino", "Fundus", "Tono"}
                Obiettivo &= ", " & Campo & "_" & Occhio & " memo"
            Next
        Next
        ' Each eye and field gets a checkbox text column paired with a memo text column, for 2 ×
        ' 13 × 2 = 52 columns.
        Dim Patologie As String = ""
        For Each Occhio As String In New String() {"OD", "OS"}
            For Each Campo As String In New String() {"Annesi", "Congiuntiva", "Cornea", "Camera_Anteriore", "Iride", "Pupilla", "Cristallino", "Fundus", "Gonioscopia", "Test_Hess_Lancaster", "OCT", "Campo_Visivo", "Topografia"}
                Patologie &= ", Campo_" & Campo & "_" & Occhio & "_CK text(255), Testo_" & Campo & "_" & Occhio & " memo"
            Next
        Next
        ' These seven fields have no eye suffix and add 14 more paired columns.
        For Each Campo As String In New String() {"Cover_Test", "Motilità_Oculo_Estrinseca", "Punto_Prossimo_Convergenza", "Lang_II", "Test_ishihara", "Conclusioni", "Prescrizioni"}
            Patologie &= ", Campo_" & Campo & "_CK text(255), Testo_" & Campo & " memo"
        Next
        Patologie &= ", Descrizione text(255), Campo_Cover_Test2_CK text(255), Testo_Cover_Test2 memo"

        ' Each entry holds a table name and its column list in parentheses. The loop below turns
        ' each entry into "create table Name (…)".
        Dim Tabelle As New List(Of String())
        Tabelle.Add(New String() {"OC_Anamnesi", "(ID COUNTER primary key, IDCliente int, Familiare memo, Remota memo, Prossima memo, Allergie memo, Farmaci memo)"})
        Tabelle.Add(New String() {"OC_Refrazione", "(ID COUNTER primary key, IDCliente int, Data Date" & Refrazione & ")"})
        Tabelle.Add(New String() {"OC_Esame_Obiettivo", "(ID COUNTER primary key, IDCliente int, IDRefrazione int, Data Date" & Obiettivo & ", Nota1 memo)"})
        Tabelle.Add(New String() {"OC_Curva_tonometrica", "(ID COUNTER primary key, IDCliente int, Data Date" & Curva & ")"})
        ' The six examination tables share one schema, with a value for each eye.
        For Each Nome As String In New String() {"OC_Pachimetria", "OC_Gonioscopia", "OC_Test_Hess_Lancaster", "OC_OCT", "OC_Campo_Visivo", "OC_Topografia"}
            Tabelle.Add(New String() {Nome, "(ID COUNTER primary key, IDCliente int, Data Date, Valore_OD memo, Valore_OS memo)"})
        Next
        ' These seven tables share a single-value schema.
        For Each Nome As String In New String() {"OC_Cover_Test", "OC_Cover_Test2", "OC_Motilità_Oculo_Estrinseca", "OC_Punto_Prossimo_Convergenza", "OC_Lang_II", "OC_Test_Ishihara", "OC_Note_Ortottica"}
            Tabelle.Add(New String() {Nome, "(ID COUNTER primary key, IDCliente int, Data Date, Valore memo)"})
        Next
        Tabelle.Add(New String() {"OC_Ortottica", "(ID COUNTER primary key, IDCliente int, Data Date, CoverTestLontano memo, CoverTestVicino memo, Motilità_oculo_estrinseca memo, Punto_prossimo_convergenza memo, LangII memo, Test_ishihara memo, Note_ortottica memo)"})
        Tabelle.Add(New String() {"OC_Prescrizione", "(ID COUNTER primary key, IDCliente int, Data Date, IDRefrazione int, IDEsameObiettivo int, Conclusioni memo, Prescrizione_farmaci_check text(255), Prescrizione_farmaci memo)"})
        Tabelle.Add(New String() {"OC_PreCompilati", "(ID COUNTER primary key, Campo text(255), Testo memo)"})
        Tabelle.Add(New String() {"OC_Patologie", "(ID COUNTER primary key" & Patologie & ")"})
        Tabelle.Add(New String() {"OC_Opzioni", "(ID COUNTER primary key, Descrizione text(255), Valore1 int, Valore2 int, Valore3 text(255), Valore4 text(255))"})
        Tabelle.Add(New String() {"OC_Allegati", "(ID COUNTER primary key, IDCliente int, Data Date, Descrizione text(255), Allegato image)"})
        ' OC_Timbro uses a plain int key instead of COUNTER, so the seed insert below can set ID
        ' to 0 explicitly.
        Tabelle.Add(New String() {"OC_Timbro", "(ID int primary key, Timbro_CK text(255), Testo memo, Timbro_CK2 text(255), Testo2 memo, Timbro_CK3 text(255), Testo3 memo, Timbro_CK4 text(255), Testo4 memo)"})

        For Each Tabella As String() In Tabelle
            ' The create call is the first operand, so every table in the list is probed and
            ' created if missing. The seed insert runs only when the table just created is
            ' OC_Timbro, so it happens at most once per file.
            If CreaTabellaSeManca(Tabella(0), "create table " & Tabella(0) & " " & Tabella(1)) And Tabella(0) = "OC_Timbro" Then
                Dim ConnessioneIMP As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
                ConnessioneIMP.Open()
                ' The seed row starts all four stamp slots as 'N' with empty text.
                Dim CMImp As New OleDb.OleDbCommand("INSERT INTO OC_Timbro (ID,Timbro_CK,Testo,Timbro_CK2,Testo2,Timbro_CK3,Testo3,Timbro_CK4,Testo4) VALUES (0,'N','','N','','N','','N','')", ConnessioneIMP)
                CMImp.ExecuteScalar()
                ConnessioneIMP.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' The probe-and-create step of the subs above: counts the rows of Tabella and, when that
    ''' fails, runs Creazione. True when the table was created.
    ''' </summary>
    Private Function CreaTabellaSeManca(ByVal Tabella As String, ByVal Creazione As String) As Boolean
        ' The table name is joined into the probe text, so it must be a valid Jet name as written.
        ' Callers pass literal names.
        Dim ConnessioneIMP As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim StringaSql As String
        Dim dReader As OleDb.OleDbDataReader
        Dim CMImp As System.Data.OleDb.OleDbCommand
        Dim DaImp As System.Data.OleDb.OleDbDataAdapter
        Dim Impresa As Object
        Try
            If ConnessioneIMP.State = ConnectionState.Closed Then
                ConnessioneIMP.Open()
            End If
            ' Any exception from this probe, not only a missing table, sends control to the Catch
            ' block and so to a create attempt.
            StringaSql = "SELECT count(*) FROM " & Tabella
            CMImp = New OleDb.OleDbCommand(StringaSql, ConnessioneIMP)
            dReader = CMImp.ExecuteReader
            dReader.Read()
            Impresa = dReader(0)
            dReader.Close()
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
            ' Return False runs after the probe succeeds. Finally still runs before the caller
            ' gets the value.
            Return False
        Catch ex As Exception
            If ConnessioneIMP.State = ConnectionState.Closed Then
                ConnessioneIMP.Open()
            End If
            ' Creazione is run as given, so it must create the table named in Tabella. Otherwise
            ' the next call's probe fails again. If the CREATE throws, True is not returned and
            ' the exception reaches the caller.
            CMImp = New OleDb.OleDbCommand(Creazione, ConnessioneIMP)
            DaImp = CMImp.ExecuteScalar
            ' For example, on the first run TABOpzioniCassa gets True here and writes its seed
            ' row. On later runs the probe succeeds and it gets False.
            Return True
        Finally
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' The probe-and-add step of the subs above: probes Colonna in Tabella and, when that fails,
    ''' adds the Colonne in this order and gives the existing rows their value with Aggiorna.
    ''' </summary>
    Private Sub AggiungiColonneSeMancano(ByVal Tabella As String, ByVal Colonna As String, ByVal Colonne() As String, ByVal Aggiorna As String)
        ' Colonna is joined into count(…) and Tabella into FROM. A missing column makes the probe
        ' fail even when the table exists.
        Dim ConnessioneProgressivo As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim comando As OleDbCommand
        Dim dataadapter As OleDbDataAdapter
        Dim StringaSql As String
        Dim dReader As OleDbDataReader
        Try
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            StringaSql = "SELECT count(" & Colonna & ") FROM " & Tabella
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dReader = comando.ExecuteReader()
            dReader.Read()
            Dim Elaborazione = dReader(0)
            dReader.Close()
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        Catch ex As Exception
            If ConnessioneProgressivo.State = ConnectionState.Closed Then
                ConnessioneProgressivo.Open()
            End If
            ' The ALTERs run in array order. If one of them throws, the columns already added
            ' stay, Aggiorna does not run, and on the next call the probe column, when it was
            ' added, makes the probe succeed, so nothing is retried.
            For Each Definizione As String In Colonne
                StringaSql = "alter table " & Tabella & " add column " & Definizione
                comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
                dataadapter = comando.ExecuteScalar
            Next
            ' Aggiorna runs once, after all the columns exist. It may set any of the new columns
            ' in a single statement, as the Telefono, Provincia and Comune step does.
            comando = New OleDbCommand(Aggiorna, ConnessioneProgressivo)
            comando.ExecuteScalar()
        Finally
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        End Try
    End Sub
#End Region

End Class
