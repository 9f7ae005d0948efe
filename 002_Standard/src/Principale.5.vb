Imports System.Data.OleDb
Imports System.IO.Ports
Imports System.Security.Cryptography
Imports excel = Microsoft.Office.Interop.Excel
Imports System.Drawing.Printing

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "AGGIORNAMENTI DI ARCHIVIO"


    ''' <summary>
    ''' Adds the CaricoPerRemoto table when it is missing. The database path is taken from
    ''' TextBox5.Text, so that box must hold the file path before this runs.
    ''' </summary>
    Private Sub TabCaricoPerRemoto()
        Dim ConnessioneIMP As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim StringaSql As String
        Dim dReader As OleDb.OleDbDataReader
        Dim CMImp As System.Data.OleDb.OleDbCommand
        Dim DaImp As System.Data.OleDb.OleDbDataAdapter
        Dim Impresa As Object
        ' The probe works by exception: any failure of the count query is taken to mean the table
        ' is absent, and the Catch block creates it.
        Try
            If ConnessioneIMP.State = ConnectionState.Closed Then
                ConnessioneIMP.Open()
            End If
            ' On an empty table count(*) returns 0 without error, so an existing table with no
            ' rows counts as present.
            StringaSql = "SELECT count(*) FROM CaricoPerRemoto"
            CMImp = New OleDb.OleDbCommand(StringaSql, ConnessioneIMP)
            dReader = CMImp.ExecuteReader
            dReader.Read()
            Impresa = dReader(0)
            dReader.Close()
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        Catch ex As Exception
            ' If the probe failed after Open, the connection is still open here. Checking the
            ' state avoids a second Open, which would throw.
            If ConnessioneIMP.State = ConnectionState.Closed Then
                ConnessioneIMP.Open()
            End If
            Dim comando3 As OleDbCommand
            Dim dataadapter3 As OleDbDataAdapter
            ' Each piece ends in a comma, so the joined string stays one column list. Keep that
            ' pattern when adding columns. COUNTER is Jet's autonumber type.
            StringaSql = "create table CaricoPerRemoto (ID COUNTER primary key, CODBAR text(255), CODINT text(255), Campo1 text(255),"
            StringaSql += "Campo2 text(255), Campo3 text(255), Campo4 text(255), Campo5 text(255), Campo6 text(255), Campo7 text(255),"
            ' Nota is Memo because Jet Text columns hold at most 255 characters.
            StringaSql += "Campo8 text(255), Campo9 text(255), Campo10 text(255), Nota memo,FornitoreNome text(255), MarchioCE text(255),"
            StringaSql += "Partenza text(255), Destinazione text(255),Nblocco int,Conferma text(255),DataConerma Date,DDTid int,"
            StringaSql += "UploadOL text(255),DataUpload Date,DownloadOL text(255),DataDownload Date,Carico text(255),DataCarico Date,"
            StringaSql += "Sincronizzazione text(255),DataSincronizzazione Date,QTA int,IvaCo int)"
            comando3 = New OleDbCommand(StringaSql, ConnessioneIMP)
            ' ExecuteScalar only runs the DDL. Any error from CREATE TABLE is raised inside the
            ' Catch, so it is not handled here and reaches the caller.
            dataadapter3 = comando3.ExecuteScalar
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds the FirmaFacile table when it is missing. It uses the same probe-and-create pattern as
    ''' TabCaricoPerRemoto. Firma, DocF and DocR are Memo, so they can hold more than 255
    ''' characters.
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
            StringaSql = "create table FirmaFacile (ID COUNTER primary key, IDCliente int, DataScadenza Date, Firma Memo, DocF Memo, DocR Memo)"
            comando3 = New OleDbCommand(StringaSql, ConnessioneIMP)
            dataadapter3 = comando3.ExecuteScalar
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Checks four tables one after another on a single connection object. Each block reopens the
    ''' connection if it is closed, so one missing table does not stop the checks of the others.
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
            ' VerificaInventarioElenchi and VerificaControlloElenchi are created with the same
            ' column layout. Keep them in step if one changes.
            StringaSql = "create table VerificaInventarioElenchi (ID COUNTER primary key, NomeElenco text(255), DataElenco Date, NumeroElenco Int)"
            comando3 = New OleDbCommand(StringaSql, ConnessioneIMP)
            dataadapter3 = comando3.ExecuteScalar
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        End Try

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
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        End Try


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
            ' This table gets no CREATE statement here. It is left to DuplicaTabella, with Table20
            ' passed as the source name.
            DuplicaTabella("Table20", "VerificaInventarioBase")
            ' The probe may have left the connection open, so it is closed here after
            ' DuplicaTabella returns.
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        End Try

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
            If ConnessioneIMP.State = ConnectionState.Open Then
                ConnessioneIMP.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Adds the ProgressivoInvio column to DatiFatture when it is missing. Naming a column that
    ''' does not exist makes Jet treat it as a parameter, so the count query fails and the Catch
    ''' runs.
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
            ' The count value itself is discarded. Only whether the query succeeds matters.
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
            ' ALTER must run before UPDATE, because the UPDATE names the new column.
            StringaSql = "alter table DatiFatture add column ProgressivoInvio text(255)"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dataadapter = comando.ExecuteScalar
            ' Existing rows get an empty string instead of Null. For example, with 10 rows,
            ' count(ProgressivoInvio) returns 10 afterwards; without this update it returns 0,
            ' since count skips Nulls.
            StringaSql = "UPDATE DatiFatture SET ProgressivoInvio=''"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            comando.ExecuteScalar()
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds three REA columns to IntestazioneFattura. Each column is probed on its own, so a partly
    ''' upgraded table receives only the columns it lacks.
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
            ' text(2) caps the value at two characters. Longer values are rejected by Jet.
            StringaSql = "alter table IntestazioneFattura add column REAUfficio text(2)"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dataadapter = comando.ExecuteScalar
            StringaSql = "UPDATE IntestazioneFattura SET REAUfficio=''"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            comando.ExecuteScalar()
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
            ' text(20) caps REANumero at twenty characters.
            StringaSql = "alter table IntestazioneFattura add column REANumero text(20)"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dataadapter = comando.ExecuteScalar
            StringaSql = "UPDATE IntestazioneFattura SET REANumero=''"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            comando.ExecuteScalar()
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
            StringaSql = "alter table IntestazioneFattura add column REAStatoLiquidazione text(2)"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dataadapter = comando.ExecuteScalar
            ' Unlike the other two REA columns, existing rows start at 'LS' rather than an empty
            ' string.
            StringaSql = "UPDATE IntestazioneFattura SET REAStatoLiquidazione='LS'"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            comando.ExecuteScalar()
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds the same three REA columns to DatiFatture, with the same sizes and fill values as in
    ''' IntestazioneFattura. Keep both methods matched.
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
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        End Try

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
            ' Existing DatiFatture rows start at 'LS', as in IntestazioneFattura.
            StringaSql = "UPDATE DatiFatture SET REAStatoLiquidazione='LS'"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            comando.ExecuteScalar()
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds the Numerazione column to DDT when it is missing.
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
            ' The DEFAULT applies only to rows inserted later. Rows that already exist still need
            ' the UPDATE below.
            StringaSql = "alter table DDT add column Numerazione text(50) DEFAULT ' '"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dataadapter = comando.ExecuteScalar
            ' Existing rows get a single space, not an empty string as in the other upgrades. Code
            ' that reads Numerazione sees ' ' on old rows.
            StringaSql = "UPDATE DDT SET Numerazione=' '"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            comando.ExecuteScalar()
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds the BarcodeDX and BarcodeSX columns to LentineScheda.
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
            ' Only BarcodeDX is probed. BarcodeSX is added in the same Catch, so it is assumed to
            ' be missing exactly when BarcodeDX is.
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
            StringaSql = "alter table LentineScheda add column BarcodeDX text(255)"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dataadapter = comando.ExecuteScalar
            StringaSql = "UPDATE LentineScheda SET BarcodeDX=''"
            comando = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            comando.ExecuteScalar()
            ' If BarcodeSX already exists, this ALTER throws, and the error leaves the method with
            ' the connection open.
            StringaSql = "alter table LentineScheda add column BarcodeSX text(255)"
            comando2 = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            dataadapter2 = comando2.ExecuteScalar
            StringaSql = "UPDATE LentineScheda SET BarcodeSX=''"
            comando2 = New OleDbCommand(StringaSql, ConnessioneProgressivo)
            comando2.ExecuteScalar()
            If ConnessioneProgressivo.State = ConnectionState.Open Then
                ConnessioneProgressivo.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs the upgrade steps in this fixed order on the calling thread. An unhandled exception
    ''' from any step skips every step after it.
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
        FatturePA12.TabFtPa12()
        FatturePR12.TabFtPr12()
        TabDateListini()
        TabVolantini()
        TabOfferteVolantini()
        TabVolantiniTot()
        TabContenutoVolantini()
        TabBAdvisor()
        TabManuale()
        TabFatturePagata()
        TabContiPD()
        TabParitiaDoppia()
        TabRagContiPD()
        TabSottoRagContiPD()
        TabStoricoListaVenditeModPag()
        TabProtocollo()
        TabListiniSconto()
        TabNovità()
        TabStoricoListaVenditeScontrini()
        TabStoricoListaVenditeTesseraSanitaria()
        TabFattureRicevuteTipoSpesa()

        TabDatiFattureTelefono_PR()
        TabSistemaTSdati()
        TabSistemaTSGestione()
        TabMerceMarchioCE()
        TABInvioDaXML()
        TABRCHTouchMe()

        FixVenditeGestione()
        TABSmartyEPM()
        TABOpzioniCassa()
        TABBigIITouch()
        TABNettuna700()

        TABPazzaglia()

        TABDitronNesso()
        TABDitronQuadra()
        TABXMLMultiplo()

        ' FixVenditeGestione runs a second time here, after the register steps listed between the
        ' two calls.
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
End Class
