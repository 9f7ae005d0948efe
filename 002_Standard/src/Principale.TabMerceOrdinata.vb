' Brings an Access database, whose file path is read from TextBox5, up to the table and column
' layout the rest of the form expects, handling one table or column per method. Every method uses
' the same probe-then-repair pattern: it opens a Jet OLE DB connection and runs a COUNT query that
' throws if the table or column is absent. Only when that query throws does the Catch block create
' the table or add the column, then backfill existing rows or seed new ones. No method returns a
' result, and an exception raised inside a Catch block reaches the caller after Finally closes the
' connection. The methods share only the path in TextBox5, but several alter tables that others
' create, so the creating method (for example TabMerceOrdinata for MerceOrdinata) has to run
' before the ones that add columns to it.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Imports System.ServiceModel
Imports System.Web
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "Procedure DB"

    ''' <summary>
    ''' Ensures table PrimaVolta exists. COUNT(*) on a missing table throws, so reaching Catch is
    ''' the signal to create it; tst receives the count only so the reader is actually read, and it
    ''' is never used afterwards.
    ''' </summary>
    Private Sub TabPrimaVolta()

        ' Each call builds its own connection from the current TextBox5 text, so whatever path is
        ' in that box at call time decides which database file is checked and altered.
        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim strQuery As String
        Dim tst
        Try
            ' The connection was just created, so this always opens it here.
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "SELECT count(*) FROM PrimaVolta"
            Dim cmd As New OleDbCommand(strQuery, Conn)
            Dim rs As OleDbDataReader = cmd.ExecuteReader()
            rs.Read()


            tst = rs(0)
            rs.Close()


            If Conn.State = ConnectionState.Open Then Conn.Close()


        Catch ex As Exception
            ' Any exception from the probe lands here, not only a missing table; if the first Open
            ' itself failed, Open is tried again and its exception leaves the method with nothing
            ' created.
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            ' Counter is Jet's auto-number type, so later inserts into this table can omit ID.
            strQuery = "create table PrimaVolta (ID Counter primary key, IDver int, Testo text(255), Fatto int)"
            Dim Command As New OleDbCommand(strQuery, Conn)
            ' DDL returns no row, so ExecuteScalar yields Nothing and the assignment to an adapter
            ' variable goes through; the variable is never read. Every Catch block below uses the
            ' same pattern.
            Dim Adapter As OleDbDataAdapter = Command.ExecuteScalar

            If Conn.State = ConnectionState.Open Then Conn.Close()
        Finally
            ' Finally is what closes the connection when a statement inside Catch throws, because
            ' the Close at the end of Catch is skipped then.
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' COUNT on a named column fails when that column is missing, which turns it into a
    ''' column-existence probe. Here it adds IDCOrdinazione to MerceOrdinata, which must already
    ''' exist, or the ALTER also throws to the caller.
    ''' </summary>
    Private Sub TabMerceOrdinata3()

        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim strQuery As String
        Dim tst
        Try
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "SELECT count(IDCOrdinazione) FROM MerceOrdinata"
            Dim cmd As New OleDbCommand(strQuery, Conn)
            Dim rs As OleDbDataReader = cmd.ExecuteReader()
            rs.Read()


            tst = rs(0)
            rs.Close()


            If Conn.State = ConnectionState.Open Then Conn.Close()


        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "alter table MerceOrdinata add column IDCOrdinazione int"
            Dim Command As New OleDbCommand(strQuery, Conn)
            Dim Adapter As OleDbDataAdapter = Command.ExecuteScalar

            If Conn.State = ConnectionState.Open Then Conn.Close()
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Same column probe for MerceOrdinata.Descrizione; no UPDATE follows, so rows that existed
    ''' before the ALTER are left without a value in the new column.
    ''' </summary>
    Private Sub TabMerceOrdinata2()

        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim strQuery As String
        Dim tst
        Try
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "SELECT count(Descrizione) FROM MerceOrdinata"
            Dim cmd As New OleDbCommand(strQuery, Conn)
            Dim rs As OleDbDataReader = cmd.ExecuteReader()
            rs.Read()


            tst = rs(0)
            rs.Close()


            If Conn.State = ConnectionState.Open Then Conn.Close()


        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "alter table MerceOrdinata add column Descrizione text(255)"
            Dim Command As New OleDbCommand(strQuery, Conn)
            Dim Adapter As OleDbDataAdapter = Command.ExecuteScalar

            If Conn.State = ConnectionState.Open Then Conn.Close()
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Adds GiorniConsegna to Ordinazioni, then sets it to 0 on every existing row, so orders saved
    ''' before the column existed read as 0 rather than Null.
    ''' </summary>
    Private Sub TabOrdinazioniGiorniConsegna()

        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim strQuery As String
        Dim tst
        Try
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "SELECT count(GiorniConsegna) FROM Ordinazioni"
            Dim cmd As New OleDbCommand(strQuery, Conn)
            Dim rs As OleDbDataReader = cmd.ExecuteReader()
            rs.Read()


            tst = rs(0)
            rs.Close()


            If Conn.State = ConnectionState.Open Then Conn.Close()


        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "alter table Ordinazioni add column GiorniConsegna int"
            Dim Command As New OleDbCommand(strQuery, Conn)
            Dim Adapter As OleDbDataAdapter = Command.ExecuteScalar
            ' The UPDATE depends on the ALTER having succeeded just before it on the same open
            ' connection; if the ALTER throws, this line is never reached.
            strQuery = "UPDATE Ordinazioni SET GiorniConsegna=0"
            Dim CommandV As New OleDbCommand(strQuery, Conn)
            Dim AdapterV As OleDbDataAdapter = CommandV.ExecuteScalar
            If Conn.State = ConnectionState.Open Then Conn.Close()
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Creates StoricoListaVendite when COUNT(*) on it fails. PrezzoUnitario is double, DataLista
    ''' is a date, and CH and IVA are text columns declared without a length.
    ''' </summary>
    Private Sub TabStoricoListaVendite()

        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim strQuery As String
        Dim tst
        Try
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "SELECT count(*) FROM StoricoListaVendite"
            Dim cmd As New OleDbCommand(strQuery, Conn)
            Dim rs As OleDbDataReader = cmd.ExecuteReader()
            rs.Read()


            tst = rs(0)
            rs.Close()


            If Conn.State = ConnectionState.Open Then Conn.Close()


        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "create table StoricoListaVendite (ID Counter primary key, IDLista int,IDMerce int, Descrizione text(255), Qta int, PrezzoUnitario double, CodiceInterno text(255),CH text,IVA text,DataLista date)"
            Dim Command As New OleDbCommand(strQuery, Conn)
            Dim Adapter As OleDbDataAdapter = Command.ExecuteScalar

            If Conn.State = ConnectionState.Open Then Conn.Close()
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' The probe tests only Ritirata, but RitirataSINO is added first. Both columns must be absent
    ''' for this branch to finish: if RitirataSINO already exists its ALTER throws, and Ritirata is
    ''' never added. MercePrenotata itself must exist, which TabMercePrenotata ensures.
    ''' </summary>
    Private Sub TabMercePrenotata2()

        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim strQuery As String
        Dim tst
        Try
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "SELECT count(Ritirata) FROM MercePrenotata"
            Dim cmd As New OleDbCommand(strQuery, Conn)
            Dim rs As OleDbDataReader = cmd.ExecuteReader()
            rs.Read()


            tst = rs(0)
            rs.Close()


            If Conn.State = ConnectionState.Open Then Conn.Close()


        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "alter table MercePrenotata add column RitirataSINO VarChar(2) default 'NO'"
            Dim Command As New OleDbCommand(strQuery, Conn)
            Dim Adapter As OleDbDataAdapter = Command.ExecuteScalar
            strQuery = "alter table MercePrenotata add column Ritirata date"
            Dim CommandC As New OleDbCommand(strQuery, Conn)
            Dim AdapterC As OleDbDataAdapter = CommandC.ExecuteScalar
            ' The code writes 'NO' explicitly into every existing booking instead of relying on
            ' the DEFAULT clause of the ALTER above.
            strQuery = "UPDATE MercePrenotata SET RitirataSINO='NO'"
            Dim CommandV As New OleDbCommand(strQuery, Conn)
            Dim AdapterV As OleDbDataAdapter = CommandV.ExecuteScalar
            If Conn.State = ConnectionState.Open Then Conn.Close()
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Creates MercePrenotata. Consegnata is a two-character text flag defaulting to 'NO', not a
    ''' boolean, and Acconto is double.
    ''' </summary>
    Private Sub TabMercePrenotata()

        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim strQuery As String
        Dim tst
        Try
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "SELECT count(*) FROM MercePrenotata"
            Dim cmd As New OleDbCommand(strQuery, Conn)
            Dim rs As OleDbDataReader = cmd.ExecuteReader()
            rs.Read()


            tst = rs(0)
            rs.Close()


            If Conn.State = ConnectionState.Open Then Conn.Close()


        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "create table MercePrenotata (ID Counter primary key, IDMerce int, IDMerceOrdinata int, IDCliente int, QtaPrenotata int, Consegnata text(2) default 'NO',Acconto double)"
            Dim Command As New OleDbCommand(strQuery, Conn)
            Dim Adapter As OleDbDataAdapter = Command.ExecuteScalar

            If Conn.State = ConnectionState.Open Then Conn.Close()
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Probes IDMerce only, then adds both IDMerce and Caricata and zeroes them on all rows in one
    ''' UPDATE. If Caricata already exists while IDMerce does not, its ALTER throws and the UPDATE
    ''' does not run.
    ''' </summary>
    Private Sub TabContOrdinIDMerce()

        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim strQuery As String
        Dim tst
        Try
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "SELECT count(IDMerce) FROM ContenutoOrdinazione"
            Dim cmd As New OleDbCommand(strQuery, Conn)
            Dim rs As OleDbDataReader = cmd.ExecuteReader()
            rs.Read()


            tst = rs(0)
            rs.Close()


            If Conn.State = ConnectionState.Open Then Conn.Close()


        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "alter table ContenutoOrdinazione add column IDMerce int"
            Dim Command As New OleDbCommand(strQuery, Conn)
            Dim Adapter As OleDbDataAdapter = Command.ExecuteScalar
            strQuery = "alter table ContenutoOrdinazione add column Caricata int"
            Dim CommandC As New OleDbCommand(strQuery, Conn)
            Dim AdapterC As OleDbDataAdapter = CommandC.ExecuteScalar
            ' Both new columns are set in a single statement, so it requires both ALTERs above to
            ' have succeeded.
            strQuery = "UPDATE ContenutoOrdinazione SET IDMerce=0, Caricata=0"
            Dim CommandV As New OleDbCommand(strQuery, Conn)
            Dim AdapterV As OleDbDataAdapter = CommandV.ExecuteScalar
            If Conn.State = ConnectionState.Open Then Conn.Close()
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Creates MerceOrdinata with IDPrenotazione defaulting to 0 and Consegnata to 'NO'.
    ''' TabMerceOrdinata2 and TabMerceOrdinata3 add columns to this table and only succeed once it
    ''' exists.
    ''' </summary>
    Private Sub TabMerceOrdinata()

        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim strQuery As String
        Dim tst
        Try
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "SELECT count(*) FROM MerceOrdinata"
            Dim cmd As New OleDbCommand(strQuery, Conn)
            Dim rs As OleDbDataReader = cmd.ExecuteReader()
            rs.Read()


            tst = rs(0)
            rs.Close()


            If Conn.State = ConnectionState.Open Then Conn.Close()


        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "create table MerceOrdinata (ID Counter primary key, IDOrdinazione int, IDPrenotazione int default 0, DataOrdinazione Date, DataConsegna Date, DataPrevista Date, IDMerce int, Qta int, Consegnata text(2) default 'NO')"
            Dim Command As New OleDbCommand(strQuery, Conn)
            Dim Adapter As OleDbDataAdapter = Command.ExecuteScalar

            If Conn.State = ConnectionState.Open Then Conn.Close()
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Adds Consegnata to Ordinazioni as an int and fills 0 on all existing rows; unlike the text
    ''' 'NO' flag on MerceOrdinata and MercePrenotata, this flag is numeric.
    ''' </summary>
    Private Sub TabOrdinazioniconsegna()

        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim strQuery As String
        Dim tst
        Try
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "SELECT count(Consegnata) FROM Ordinazioni"
            Dim cmd As New OleDbCommand(strQuery, Conn)
            Dim rs As OleDbDataReader = cmd.ExecuteReader()
            rs.Read()


            tst = rs(0)
            rs.Close()


            If Conn.State = ConnectionState.Open Then Conn.Close()


        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "alter table Ordinazioni add column Consegnata int"
            Dim Command As New OleDbCommand(strQuery, Conn)
            Dim Adapter As OleDbDataAdapter = Command.ExecuteScalar
            strQuery = "UPDATE Ordinazioni SET Consegnata=0"
            Dim CommandV As New OleDbCommand(strQuery, Conn)
            Dim AdapterV As OleDbDataAdapter = CommandV.ExecuteScalar
            If Conn.State = ConnectionState.Open Then Conn.Close()
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Creates ImmaginiCliente. Percorso is MEMO, so it is not held to the 255-character limit of
    ''' the text columns.
    ''' </summary>
    Private Sub TabImmaginiCliente()

        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim strQuery As String
        Dim tst
        Try
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "SELECT count(*) FROM ImmaginiCliente"
            Dim cmd As New OleDbCommand(strQuery, Conn)
            Dim rs As OleDbDataReader = cmd.ExecuteReader()
            rs.Read()


            tst = rs(0)
            rs.Close()


            If Conn.State = ConnectionState.Open Then Conn.Close()


        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "create table ImmaginiCliente (ID Counter primary key, IDcliente int, Percorso MEMO, Descrizione text(255), Tipologia text(255))"
            Dim Command As New OleDbCommand(strQuery, Conn)
            Dim Adapter As OleDbDataAdapter = Command.ExecuteScalar

            If Conn.State = ConnectionState.Open Then Conn.Close()
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try

    End Sub


    ''' <summary>
    ''' The probe on Movimenti.Peso gates four changes: adding Peso and changing Movimenti.Quantita,
    ''' Table20.CampoN1 and StatCli.Qta to double. Once Peso exists none of these run again, so a
    ''' run that stops after adding Peso leaves the later type changes undone on every later call.
    ''' </summary>
    Private Sub TabMercePeso()

        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim strQuery As String
        Dim tst
        Try
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "SELECT count(Peso) FROM Movimenti"
            Dim cmd As New OleDbCommand(strQuery, Conn)
            Dim rs As OleDbDataReader = cmd.ExecuteReader()
            rs.Read()


            tst = rs(0)
            rs.Close()


            If Conn.State = ConnectionState.Open Then Conn.Close()


        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "alter table Movimenti add column Peso text(255)"
            Dim CommandC As New OleDbCommand(strQuery, Conn)
            Dim AdapterC As OleDbDataAdapter = CommandC.ExecuteScalar

            ' Changes the column type in place; Quantita must already exist in Movimenti for this
            ' to succeed.
            strQuery = "alter table Movimenti alter Quantita double"
            Dim CommandB As New OleDbCommand(strQuery, Conn)
            Dim AdapterB As OleDbDataAdapter = CommandB.ExecuteScalar

            ' Table20 and StatCli must both exist. If either alter fails, the exception leaves the
            ' method and the steps after it are skipped.
            strQuery = "alter table Table20 alter CampoN1 double"
            Dim CommandP As New OleDbCommand(strQuery, Conn)
            Dim AdapterP As OleDbDataAdapter = CommandP.ExecuteScalar

            strQuery = "alter table StatCli alter Qta double"
            Dim CommandC2 As New OleDbCommand(strQuery, Conn)
            Dim AdapterC2 As OleDbDataAdapter = CommandC2.ExecuteScalar
            If Conn.State = ConnectionState.Open Then Conn.Close()
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Creates SetPointFidelity and seeds it with four rows keyed by Tipo. Seeding happens only on
    ''' the run that creates the table; if an INSERT throws, the table remains, the next probe
    ''' succeeds and the missing rows are not added later.
    ''' </summary>
    Private Sub TabModPointFidelity()

        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim strQuery As String
        Dim tst
        Try
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "SELECT count(*) FROM SetPointFidelity"
            Dim cmd As New OleDbCommand(strQuery, Conn)
            Dim rs As OleDbDataReader = cmd.ExecuteReader()
            rs.Read()


            tst = rs(0)
            rs.Close()


            If Conn.State = ConnectionState.Open Then Conn.Close()


        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "create table SetPointFidelity (ID Counter primary key, Tipo text(50), Valore double)"
            Dim CommandC As New OleDbCommand(strQuery, Conn)
            Dim AdapterC As OleDbDataAdapter = CommandC.ExecuteScalar
            ' After the four inserts the table holds GOLD 10, SILVER 1, IVORY 1 and STAR 50, with
            ' IDs handed out by the Counter column in insert order. Valore is double, but the
            ' values are written as quoted literals.
            strQuery = "INSERT INTO SetPointFidelity (Tipo,Valore) VALUES ('GOLD','10')"
            Dim CommandV As New OleDbCommand(strQuery, Conn)
            Dim AdapterV As OleDbDataAdapter = CommandV.ExecuteScalar
            strQuery = "INSERT INTO SetPointFidelity (Tipo,Valore) VALUES ('SILVER','1')"
            Dim CommandB As New OleDbCommand(strQuery, Conn)
            Dim AdapterB As OleDbDataAdapter = CommandB.ExecuteScalar
            strQuery = "INSERT INTO SetPointFidelity (Tipo,Valore) VALUES ('IVORY','1')"
            Dim CommandP As New OleDbCommand(strQuery, Conn)
            Dim AdapterP As OleDbDataAdapter = CommandP.ExecuteScalar
            strQuery = "INSERT INTO SetPointFidelity (Tipo,Valore) VALUES ('STAR','50')"
            Dim CommandC2 As New OleDbCommand(strQuery, Conn)
            Dim AdapterC2 As OleDbDataAdapter = CommandC2.ExecuteScalar
            If Conn.State = ConnectionState.Open Then Conn.Close()
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Adds MarchioCE to Fatture with a text default of 'NO', then writes 'NO' into every existing
    ''' invoice so that old and new rows carry the same value.
    ''' </summary>
    Private Sub TabFattureMarchioCE()

        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim strQuery As String
        Dim tst
        Try
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "SELECT count(MarchioCE) FROM Fatture"
            Dim cmd As New OleDbCommand(strQuery, Conn)
            Dim rs As OleDbDataReader = cmd.ExecuteReader()
            rs.Read()


            tst = rs(0)
            rs.Close()


            If Conn.State = ConnectionState.Open Then Conn.Close()


        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "alter table Fatture add column MarchioCE text(255) DEFAULT 'NO'"
            Dim CommandC As New OleDbCommand(strQuery, Conn)
            Dim AdapterC As OleDbDataAdapter = CommandC.ExecuteScalar

            strQuery = "UPDATE Fatture SET MarchioCE='NO'"
            ' CommandC is reused for the UPDATE and its scalar result is discarded.
            CommandC = New OleDbCommand(strQuery, Conn)
            CommandC.ExecuteScalar()
            If Conn.State = ConnectionState.Open Then Conn.Close()
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Creates PermessoListini with a single row, ID 1, whose PassList depends on the recorded
    ''' install date: a date after the cut-off gives an empty PassList, an earlier or equal date
    ''' gives a fixed non-empty string. ID is a plain int primary key, not a Counter, so the insert
    ''' supplies it.
    ''' </summary>
    Private Sub TabPermessoListini()

        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim strQuery As String
        Dim tst
        Try
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "SELECT count(*) FROM PermessoListini"
            Dim cmd As New OleDbCommand(strQuery, Conn)
            Dim rs As OleDbDataReader = cmd.ExecuteReader()
            rs.Read()


            tst = rs(0)
            rs.Close()


            If Conn.State = ConnectionState.Open Then Conn.Close()


        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "create table PermessoListini (ID int primary key, PassList text(10))"
            Dim cmdV = New OleDbCommand(strQuery, Conn)
            Dim adapterV As OleDbDataAdapter = cmdV.ExecuteScalar

            ' DatiSoftware is read only to choose the PassList value. It must exist; otherwise
            ' this query throws after PermessoListini has been created, the table stays empty, and
            ' later probes find it and skip the insert.
            strQuery = "SELECT count(*) FROM DatiSoftware"
            Dim cmd As New OleDbCommand(strQuery, Conn)
            Dim rs As OleDbDataReader = cmd.ExecuteReader()
            rs.Read()
            tst = rs(0)
            rs.Close()

            ' When DatiSoftware has no rows, today's date is compared against the cut-off instead
            ' of an install date.
            Dim Cmp As Date = Date.Today

            ' With at least one row present, the row with ID=0 must exist and hold a non-Null
            ' DataInstall; otherwise reading rsC(0) or converting it to Date throws and no row is
            ' inserted.
            If tst > 0 Then
                strQuery = "SELECT DataInstall FROM DatiSoftware WHERE ID=0"
                Dim cmdC As New OleDbCommand(strQuery, Conn)
                Dim rsC As OleDbDataReader = cmdC.ExecuteReader()
                rsC.Read()
                Dim DataInstallazione As Date = rsC(0)
                rsC.Close()

                Cmp = DataInstallazione

            End If

            ' This is a fixed cut-off date, 20 March 2013.
            Dim Cmpare As Date = New Date(2013, 3, 20)

            ' The test is strictly greater than, so an install on the cut-off day itself takes the
            ' Else branch. Example: an install recorded the day after the cut-off gets an empty
            ' PassList, while one recorded on the cut-off day gets the fixed string.
            If Cmp > Cmpare Then
                strQuery = "INSERT INTO PermessoListini (ID,PassList) values (1,'')"
            Else
                strQuery = "INSERT INTO PermessoListini (ID,PassList) values (1,'" & "TORVALIO33" & "')"
            End If
            Dim cmdX = New OleDbCommand(strQuery, Conn)
            Dim adapterX As OleDbDataAdapter = cmdX.ExecuteScalar

            If Conn.State = ConnectionState.Open Then Conn.Close()

        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Creates ListiniV and inserts its single row, ID 1 with Numero 0. As in PermessoListini, ID
    ''' is a plain int, so the row must be inserted with an explicit ID.
    ''' </summary>
    Private Sub TabAGGxListini()

        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim strQuery As String
        Dim tst
        Try
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "SELECT count(*) FROM ListiniV"
            Dim cmd As New OleDbCommand(strQuery, Conn)
            Dim rs As OleDbDataReader = cmd.ExecuteReader()
            rs.Read()


            tst = rs(0)
            rs.Close()


            If Conn.State = ConnectionState.Open Then Conn.Close()


        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            strQuery = "create table ListiniV (ID int primary key, Numero int)"
            Dim cmdV = New OleDbCommand(strQuery, Conn)
            Dim adapterV As OleDbDataAdapter = cmdV.ExecuteScalar


            ' The seed row is inserted only on the run that creates the table. If this INSERT
            ' throws, the next probe still succeeds on the empty table and the row is never added.
            strQuery = "INSERT INTO ListiniV (ID,Numero) values (1,0)"
            Dim cmdX = New OleDbCommand(strQuery, Conn)
            Dim adapterX As OleDbDataAdapter = cmdX.ExecuteScalar

            If Conn.State = ConnectionState.Open Then Conn.Close()

        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try

    End Sub

#End Region

End Class
