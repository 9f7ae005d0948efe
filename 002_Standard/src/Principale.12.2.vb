' These routines bring the Access database named in TextBox5 up to the schema the rest of the form
' expects. Each one runs a count query on a column or table. Any exception from that probe is
' taken to mean the column or table is missing, so the catch branch adds the column (filling
' existing rows) or creates the table. Every routine builds its own connection from the current
' TextBox5 text and closes it in Finally. Only TabVisiteTI touches another control, writing
' SistemaVisite.
Imports System.Data
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Imports System.Net.Mail
Imports System.Web.Mail
Imports System.Drawing.Printing
Imports System.Threading.Thread
Imports System.Web
Imports Microsoft.Office.Interop

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ensures Visite has a Sistema column and sets SistemaVisite to "0" when any row holds an
    ''' empty Sistema, otherwise "1". On the path that creates the column, SistemaVisite is left
    ''' unchanged.
    ''' </summary>
    Private Sub TabVisiteTI()
        ' Jet 4.0 opens the file path exactly as typed in TextBox5. The path is concatenated
        ' without quoting, so a semicolon in it would be read as the start of another
        ' connection-string keyword.
        Dim Backup As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False"
        Dim ConnessioneBackup As New OleDbConnection(Backup)
        Dim cmdString As String = "SELECT count(Sistema) FROM Visite"
        ' The probe is the whole existence test. count(Sistema) raises an error when the column is
        ' absent, and control jumps to the catch branch without reaching the SistemaVisite
        ' assignment.
        Try
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            cmdString = "SELECT count(Sistema) FROM Visite"
            Dim cmd As New OleDbCommand(cmdString, ConnessioneBackup)
            Dim DRTab As OleDbDataReader = cmd.ExecuteReader
            ' An aggregate query without GROUP BY returns exactly one row, even on an empty table
            ' (value 0), so Read is not checked before DRTab(0) is taken.
            DRTab.Read()
            Dim Conta As Object = DRTab(0)
            DRTab.Close()
            ' Only rows whose Sistema is exactly '' are counted. Rows holding a single space or
            ' Null do not match. Because the repair branch below fills rows with ' ', a freshly
            ' upgraded table counts 0 here.
            cmdString = "SELECT count(Sistema) FROM Visite WHERE Sistema=''"
            Dim cmd1 As New OleDbCommand(cmdString, ConnessioneBackup)
            Dim DRTab1 As OleDbDataReader = cmd1.ExecuteReader
            DRTab1.Read()
            Dim Conta1 As Object = DRTab1(0)
            DRTab1.Close()
            ' Conta1 is an Object, so the comparison is late-bound on the returned count. With 2
            ' empty rows, 2 > 0 gives "0". With none, the result is "1". The integer is converted
            ' to text on assignment.
            If Conta1 > 0 Then
                SistemaVisite.Text = 0
            Else
                SistemaVisite.Text = 1
            End If

            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Catch ex As Exception
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            ' ExecuteScalar on a DDL statement yields no value, so sAdapter receives nothing
            ' useful and is never read.
            Dim sSql As String = "alter table Visite add column Sistema text(255)"
            Dim sCmd As New OleDbCommand(sSql, ConnessioneBackup)
            Dim sAdapter As OleDbDataAdapter = sCmd.ExecuteScalar()

            ' Existing rows get a single space rather than ''. On the next call the empty-string
            ' count is therefore 0, and SistemaVisite becomes "1".
            sSql = "UPDATE Visite SET Sistema=' '"
            Dim Cmd1 As New OleDbCommand(sSql, ConnessioneBackup)
            Dim Data1 As OleDbDataReader = Cmd1.ExecuteReader()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Finally
            ConnessioneBackup.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures Visite has a DataControllo date column. When the column is created, it is seeded
    ''' from each row's existing Data value.
    ''' </summary>
    Private Sub TabVisite()
        Dim Backup As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False"
        Dim ConnessioneBackup As New OleDbConnection(Backup)
        Dim cmdString As String = "SELECT count(DataControllo) FROM Visite"
        Try
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            cmdString = "SELECT count(DataControllo) FROM Visite"
            Dim cmd As New OleDbCommand(cmdString, ConnessioneBackup)
            Dim DRTab As OleDbDataReader = cmd.ExecuteReader
            DRTab.Read()
            Dim Conta As Object = DRTab(0)
            DRTab.Close()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Catch ex As Exception
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            ' If this ALTER throws (for example, when the probe failed for another reason and the
            ' column already exists), the exception propagates after Finally and the copy below is
            ' skipped.
            Dim sSql As String = "alter table Visite add column DataControllo date"
            Dim sCmd As New OleDbCommand(sSql, ConnessioneBackup)
            Dim sAdapter As OleDbDataAdapter = sCmd.ExecuteScalar()

            ' Each row's DataControllo takes that same row's Data, and Null stays Null. The ALTER
            ' and this UPDATE are separate statements with no transaction. If the UPDATE fails,
            ' the column remains, later probes succeed, and the copy is not retried.
            sSql = "UPDATE Visite SET DataControllo=Data"
            sCmd = New OleDbCommand(sSql, ConnessioneBackup)
            sCmd.ExecuteScalar()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Finally
            ConnessioneBackup.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures Scadenzario has the integer columns LAC, VISITA and Buste, each zero-filled when
    ''' created. The three probes are independent and run in that order on the same connection
    ''' object, each reopening it because the previous Finally closed it.
    ''' </summary>
    Private Sub TabScadenzario()
        Dim Backup As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False"
        Dim ConnessioneBackup As New OleDbConnection(Backup)
        Dim cmdString As String = "SELECT count(LAC) FROM Scadenzario"
        Try
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            cmdString = "SELECT count(LAC) FROM Scadenzario"
            Dim cmd As New OleDbCommand(cmdString, ConnessioneBackup)
            Dim DRTab As OleDbDataReader = cmd.ExecuteReader
            DRTab.Read()
            Dim Conta As Object = DRTab(0)
            DRTab.Close()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Catch ex As Exception
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            ' The DEFAULT applies to rows inserted later. The UPDATE that follows sets every
            ' existing row explicitly, so old rows do not keep whatever the ALTER left in them.
            Dim sSql As String = "alter table Scadenzario add column LAC int DEFAULT 0"
            Dim sCmd As New OleDbCommand(sSql, ConnessioneBackup)
            Dim sAdapter As OleDbDataAdapter = sCmd.ExecuteScalar()

            sSql = "UPDATE Scadenzario SET LAC=0"
            sCmd = New OleDbCommand(sSql, ConnessioneBackup)
            sCmd.ExecuteScalar()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Finally
            ConnessioneBackup.Close()
        End Try

        ' This block runs only if the LAC block finished without an exception escaping its catch
        ' branch. An error while adding LAC leaves the method before VISITA is checked.
        Try
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            cmdString = "SELECT count(VISITA) FROM Scadenzario"
            Dim cmd As New OleDbCommand(cmdString, ConnessioneBackup)
            Dim DRTab As OleDbDataReader = cmd.ExecuteReader
            DRTab.Read()
            Dim Conta As Object = DRTab(0)
            DRTab.Close()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Catch ex As Exception
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            ' Same add-then-zero-fill pattern as LAC, applied to VISITA.
            Dim sSql As String = "alter table Scadenzario add column VISITA int DEFAULT 0"
            Dim sCmd As New OleDbCommand(sSql, ConnessioneBackup)
            Dim sAdapter As OleDbDataAdapter = sCmd.ExecuteScalar()

            sSql = "UPDATE Scadenzario SET VISITA=0"
            sCmd = New OleDbCommand(sSql, ConnessioneBackup)
            sCmd.ExecuteScalar()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Finally
            ConnessioneBackup.Close()
        End Try

        ' Buste is checked last. A missing Buste is repaired even when LAC and VISITA already
        ' existed, because each probe is separate.
        Try
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            cmdString = "SELECT count(Buste) FROM Scadenzario"
            Dim cmd As New OleDbCommand(cmdString, ConnessioneBackup)
            Dim DRTab As OleDbDataReader = cmd.ExecuteReader
            DRTab.Read()
            Dim Conta As Object = DRTab(0)
            DRTab.Close()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Catch ex As Exception
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            Dim sSql As String = "alter table Scadenzario add column Buste int DEFAULT 0"
            Dim sCmd As New OleDbCommand(sSql, ConnessioneBackup)
            Dim sAdapter As OleDbDataAdapter = sCmd.ExecuteScalar()

            sSql = "UPDATE Scadenzario SET Buste=0"
            sCmd = New OleDbCommand(sSql, ConnessioneBackup)
            sCmd.ExecuteScalar()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Finally
            ConnessioneBackup.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures Fatture has a Numerazione text column, filling existing rows with a single space
    ''' when the column is added.
    ''' </summary>
    Private Sub TabFatture()
        Dim Backup As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False"
        Dim ConnessioneBackup As New OleDbConnection(Backup)
        Dim cmdString As String = "SELECT count(Numerazione) FROM Fatture"
        Try
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            cmdString = "SELECT count(Numerazione) FROM Fatture"
            Dim cmd As New OleDbCommand(cmdString, ConnessioneBackup)
            Dim DRTab As OleDbDataReader = cmd.ExecuteReader
            DRTab.Read()
            Dim Conta As Object = DRTab(0)
            DRTab.Close()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Catch ex As Exception
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            ' The column is limited to 50 characters. The DEFAULT covers future inserts, and the
            ' UPDATE below covers rows already present.
            Dim sSql As String = "alter table Fatture add column Numerazione text(50) DEFAULT ' '"
            Dim sCmd As New OleDbCommand(sSql, ConnessioneBackup)
            Dim sAdapter As OleDbDataAdapter = sCmd.ExecuteScalar()

            ' A single space rather than '' keeps existing rows consistent with the DEFAULT value
            ' declared just above.
            sSql = "UPDATE Fatture SET Numerazione=' '"
            sCmd = New OleDbCommand(sSql, ConnessioneBackup)
            sCmd.ExecuteScalar()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Finally
            ConnessioneBackup.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures five line-item tables (ContenutoFattura, ContenutoFatturaR,
    ''' ContenutoRicevutaFiscale, ContenutoOrdinazione, ContenutoPreventivo) each have a Prez3
    ''' double column. When the column is added, Prez3 is seeded from that table's PrezzoUni.
    ''' </summary>
    Private Sub TabFattPrez3()
        Dim Backup As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False"
        Dim ConnessioneBackup As New OleDbConnection(Backup)
        Dim cmdString As String = "SELECT count(Prez3) FROM ContenutoFattura"
        Try
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            cmdString = "SELECT count(Prez3) FROM ContenutoFattura"
            Dim cmd As New OleDbCommand(cmdString, ConnessioneBackup)
            Dim DRTab As OleDbDataReader = cmd.ExecuteReader
            DRTab.Read()
            Dim Conta As Object = DRTab(0)
            DRTab.Close()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Catch ex As Exception
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            ' Prez3 is created without a default. Its starting values come entirely from the
            ' UPDATE below.
            Dim sSql As String = "alter table ContenutoFattura add column Prez3 double"
            Dim sCmd As New OleDbCommand(sSql, ConnessioneBackup)
            Dim sAdapter As OleDbDataAdapter = sCmd.ExecuteScalar()

            ' Per-row copy: a row with PrezzoUni 12.5 gets Prez3 12.5. If this table lacks
            ' PrezzoUni, the UPDATE throws, the added column stays, and the remaining tables are
            ' not processed in this call.
            sSql = "UPDATE ContenutoFattura SET Prez3=PrezzoUni"
            sCmd = New OleDbCommand(sSql, ConnessioneBackup)
            sCmd.ExecuteScalar()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Finally
            ConnessioneBackup.Close()
        End Try

        ' Second table, same probe and copy. It is reached only if the ContenutoFattura block did
        ' not end in an escaping exception.
        Try
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            cmdString = "SELECT count(Prez3) FROM ContenutoFatturaR"
            Dim cmd As New OleDbCommand(cmdString, ConnessioneBackup)
            Dim DRTab As OleDbDataReader = cmd.ExecuteReader
            DRTab.Read()
            Dim Conta As Object = DRTab(0)
            DRTab.Close()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Catch ex As Exception
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            Dim sSql As String = "alter table ContenutoFatturaR add column Prez3 double"
            Dim sCmd As New OleDbCommand(sSql, ConnessioneBackup)
            Dim sAdapter As OleDbDataAdapter = sCmd.ExecuteScalar()

            sSql = "UPDATE ContenutoFatturaR SET Prez3=PrezzoUni"
            sCmd = New OleDbCommand(sSql, ConnessioneBackup)
            sCmd.ExecuteScalar()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Finally
            ConnessioneBackup.Close()
        End Try

        ' Third table, ContenutoRicevutaFiscale. The connection object is reused and reopened
        ' here, as in every block.
        Try
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            cmdString = "SELECT count(Prez3) FROM ContenutoRicevutaFiscale"
            Dim cmd As New OleDbCommand(cmdString, ConnessioneBackup)
            Dim DRTab As OleDbDataReader = cmd.ExecuteReader
            DRTab.Read()
            Dim Conta As Object = DRTab(0)
            DRTab.Close()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Catch ex As Exception
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            Dim sSql As String = "alter table ContenutoRicevutaFiscale add column Prez3 double"
            Dim sCmd As New OleDbCommand(sSql, ConnessioneBackup)
            Dim sAdapter As OleDbDataAdapter = sCmd.ExecuteScalar()

            sSql = "UPDATE ContenutoRicevutaFiscale SET Prez3=PrezzoUni"
            sCmd = New OleDbCommand(sSql, ConnessioneBackup)
            sCmd.ExecuteScalar()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Finally
            ConnessioneBackup.Close()
        End Try

        ' Fourth table, ContenutoOrdinazione, handled exactly like the others.
        Try
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            cmdString = "SELECT count(Prez3) FROM ContenutoOrdinazione"
            Dim cmd As New OleDbCommand(cmdString, ConnessioneBackup)
            Dim DRTab As OleDbDataReader = cmd.ExecuteReader
            DRTab.Read()
            Dim Conta As Object = DRTab(0)
            DRTab.Close()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Catch ex As Exception
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            Dim sSql As String = "alter table ContenutoOrdinazione add column Prez3 double"
            Dim sCmd As New OleDbCommand(sSql, ConnessioneBackup)
            Dim sAdapter As OleDbDataAdapter = sCmd.ExecuteScalar()

            sSql = "UPDATE ContenutoOrdinazione SET Prez3=PrezzoUni"
            sCmd = New OleDbCommand(sSql, ConnessioneBackup)
            sCmd.ExecuteScalar()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Finally
            ConnessioneBackup.Close()
        End Try

        ' Last table, ContenutoPreventivo. After this block's Finally, the connection is closed
        ' whichever branch ran.
        Try
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            cmdString = "SELECT count(Prez3) FROM ContenutoPreventivo"
            Dim cmd As New OleDbCommand(cmdString, ConnessioneBackup)
            Dim DRTab As OleDbDataReader = cmd.ExecuteReader
            DRTab.Read()
            Dim Conta As Object = DRTab(0)
            DRTab.Close()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Catch ex As Exception
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            Dim sSql As String = "alter table ContenutoPreventivo add column Prez3 double"
            Dim sCmd As New OleDbCommand(sSql, ConnessioneBackup)
            Dim sAdapter As OleDbDataAdapter = sCmd.ExecuteScalar()

            sSql = "UPDATE ContenutoPreventivo SET Prez3=PrezzoUni"
            sCmd = New OleDbCommand(sSql, ConnessioneBackup)
            sCmd.ExecuteScalar()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Finally
            ConnessioneBackup.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures LentineScheda has the MaterialeD and MaterialeS text columns.
    ''' </summary>
    Private Sub TabLentineScheda()
        Dim Backup As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False"
        Dim ConnessioneBackup As New OleDbConnection(Backup)
        Dim cmdString As String = "SELECT count(MaterialeD) FROM LentineScheda"
        Try
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            ' Only MaterialeD is probed. MaterialeS is added in the same repair branch, so both
            ' are created together when MaterialeD is missing, and neither is added when
            ' MaterialeD already exists.
            cmdString = "SELECT count(MaterialeD) FROM LentineScheda"
            Dim cmd As New OleDbCommand(cmdString, ConnessioneBackup)
            Dim DRTab As OleDbDataReader = cmd.ExecuteReader
            DRTab.Read()
            Dim Conta As Object = DRTab(0)
            DRTab.Close()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Catch ex As Exception
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            ' Unlike the other repairs, no UPDATE follows. Existing rows keep whatever the ALTER
            ' with DEFAULT ' ' gives them.
            Dim sSql As String = "alter table LentineScheda add column MaterialeD text(255) DEFAULT ' '"
            Dim sCmd As New OleDbCommand(sSql, ConnessioneBackup)
            Dim sAdapter As OleDbDataAdapter = sCmd.ExecuteScalar()

            ' Reuses sCmd for the second ALTER. If the first ALTER throws, this one never runs.
            sSql = "alter table LentineScheda add column MaterialeS text(255) DEFAULT ' '"
            sCmd = New OleDbCommand(sSql, ConnessioneBackup)
            sCmd.ExecuteScalar()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Finally
            ConnessioneBackup.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Creates the Scheda21Punti table if it cannot be queried. count(*) references no column, so
    ''' the probe fails only when the table itself (or the connection) is unavailable.
    ''' </summary>
    Private Sub Tab21Punti()
        Dim Backup As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False"
        Dim ConnessioneBackup As New OleDbConnection(Backup)
        Dim cmdString As String = "SELECT count(*) FROM Scheda21Punti"
        Try
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            cmdString = "SELECT count(*) FROM Scheda21Punti"
            Dim cmd As New OleDbCommand(cmdString, ConnessioneBackup)
            Dim DRTab As OleDbDataReader = cmd.ExecuteReader
            DRTab.Read()
            Dim Conta As Object = DRTab(0)
            DRTab.Close()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Catch ex As Exception
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            ' The new table has an autonumber primary key ID and 27 text(50) fields, CampoA1
            ' through CampoA27, all nullable and with no defaults. Nothing is inserted after
            ' creation.
            Dim sSql As String = "create table Scheda21Punti (ID COUNTER primary key ,CampoA1 text(50), CampoA2 text(50),"
            sSql += " CampoA3 text(50), CampoA4 text(50), CampoA5 text(50), CampoA6 text(50), CampoA7 text(50),"
            sSql += " CampoA8 text(50), CampoA9 text(50), CampoA10 text(50), CampoA11 text(50), CampoA12 text(50),"
            sSql += " CampoA13 text(50), CampoA14 text(50), CampoA15 text(50), CampoA16 text(50), CampoA17 text(50),"
            sSql += " CampoA18 text(50), CampoA19 text(50), CampoA20 text(50), CampoA21 text(50), CampoA22 text(50),"
            sSql += " CampoA23 text(50), CampoA24 text(50), CampoA25 text(50), CampoA26 text(50), CampoA27 text(50))"
            Dim sCmd As New OleDbCommand(sSql, ConnessioneBackup)
            ' If the table exists but the probe failed for another reason, this CREATE throws. The
            ' exception then leaves the method after Finally.
            Dim sAdapter As OleDbDataAdapter = sCmd.ExecuteScalar()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Finally
            ConnessioneBackup.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Creates the TessereFidelity table if querying it fails, using the same probe-then-create
    ''' pattern as Tab21Punti.
    ''' </summary>
    Private Sub TabFidelity()
        Dim Backup As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False"
        Dim ConnessioneBackup As New OleDbConnection(Backup)
        Dim cmdString As String = "SELECT count(*) FROM TessereFidelity"
        Try
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            cmdString = "SELECT count(*) FROM TessereFidelity"
            Dim cmd As New OleDbCommand(cmdString, ConnessioneBackup)
            Dim DRTab As OleDbDataReader = cmd.ExecuteReader
            DRTab.Read()
            Dim Conta As Object = DRTab(0)
            DRTab.Close()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Catch ex As Exception
            If ConnessioneBackup.State = ConnectionState.Closed Then
                ConnessioneBackup.Open()
            End If
            ' Schema: autonumber ID key, Codice and IDCliente as text(50), DataIN as a date, ten
            ' integer counters PuntiA1 to PuntiA10 defaulting to 0, and four text(255) note
            ' fields. IDCliente is text, not a number, and no relation or index to another table
            ' is declared.
            Dim sSql As String = "create table TessereFidelity (ID COUNTER primary key ,Codice text(50), IDCliente text(50),"
            sSql += "DataIN date,PuntiA1 int DEFAULT 0,PuntiA2 int DEFAULT 0,PuntiA3 int DEFAULT 0,PuntiA4 int DEFAULT 0,PuntiA5 int DEFAULT 0,"
            sSql += "PuntiA6 int DEFAULT 0,PuntiA7 int DEFAULT 0,PuntiA8 int DEFAULT 0,PuntiA9 int DEFAULT 0,PuntiA10 int DEFAULT 0,"
            sSql += "Note1 text(255),Note2 text(255),Note3 text(255),Note4 text(255))"
            Dim sCmd As New OleDbCommand(sSql, ConnessioneBackup)
            ' The table starts empty. The DEFAULT 0 on the counters applies to rows inserted
            ' later.
            Dim sAdapter As OleDbDataAdapter = sCmd.ExecuteScalar()
            If ConnessioneBackup.State = ConnectionState.Open Then
                ConnessioneBackup.Close()
            End If
        Finally
            ConnessioneBackup.Close()
        End Try
    End Sub

End Class
