' Upgrades an existing MySQL schema in place: each Sub probes for a column or table with a SELECT
' count(...) query, and when that query throws it runs the ALTER TABLE or CREATE TABLE that adds
' it. The Subs share no state except the server, database, user and password read from the
' Principale form's text boxes. Each Sub builds its own connection, opens it only when it is
' closed, and closes it after every probe or change. Where a Sub checks several columns, each
' check sits in its own Try, so one missing column does not skip the checks after it. Once a
' change has been applied, running the Sub again finds its probe passing and changes nothing.
Imports System
Imports System.Data
Imports System.Drawing.Printing
Imports System.Globalization.CultureInfo
Imports MySql.Data.MySqlClient
Imports System.Data.Odbc
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.ServiceModel

Partial Public Class ImportDB
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds NomeMerce to Fornitori when the probe query below fails. The probe only proves the
    ''' column exists, and its count is never compared. Only an unknown-column error from the probe
    ''' sends control to the ALTER; any other error leaves the Sub.
    ''' </summary>
    Private Sub i2TabFornitori()

        ' The connection string is built from the main screen's fields through a builder, which
        ' quotes each value. Connect Timeout=30 lets Open wait up to 30 seconds
        ' before throwing.
        Dim csb As New MySqlConnectionStringBuilder()
        csb.Server = Principale.TextBoxiIndirizzo.Text
        csb.Database = Principale.TextBoxiDatabase.Text
        csb.UserID = Principale.TextBoxiUser.Text
        csb.Password = Principale.TextBoxiPassword.Text
        csb.ConnectionTimeout = 30
        ' Creating the connection does not contact the server; the first Open inside the Try does,
        ' so connection failures are raised inside the Try.
        Dim cn As New MySqlConnection(csb.ConnectionString)
        Dim sSQL As String
        Dim Cmd As MySqlCommand
        Dim dRead As MySqlDataReader


        Dim Ris
        Try


            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' count(column) on an empty table still returns one row holding 0, so Read succeeds.
            ' The probe throws only when the column, the table or the connection is missing.
            sSQL = "SELECT count(NomeMerce) FROM Fornitori"
            Cmd = New MySqlCommand(sSQL, cn)
            dRead = Cmd.ExecuteReader
            dRead.Read()
            Ris = dRead.Item(0)
            ' The reader is closed before the connection so the command finishes cleanly; the
            ' returned count is only read, never used.
            dRead.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If

        Catch ex As Exception
            ' TryCast yields Nothing for exceptions that are not MySqlException, and those take
            ' the early Return. A missing Fornitori table reports a MySQL error number other than
            ' 1054, so it also leaves without changes.
            Dim mex As MySqlException = TryCast(ex, MySqlException)
            If mex Is Nothing OrElse mex.Number <> 1054 Then
                Return
            End If
            ' When the probe query itself fails, Open has already succeeded and the connection is
            ' still open here. The guard avoids calling Open on an open connection, which throws.
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' No DEFAULT is given, so rows that already exist get NULL in the new column.
            sSQL = "alter table Fornitori add column NomeMerce VARCHAR(255)"
            Dim Cmd1 = New MySqlCommand(sSQL, cn)
            Dim DtS1 As MySqlDataAdapter
            ' ExecuteScalar runs the DDL statement. An exception raised here escapes the Catch and
            ' the Sub, but the Finally block still disposes cn.
            DtS1 = Cmd1.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Finally
            ' Dispose runs on every path, including the early Return and an exception escaping
            ' from the Catch.
            cn.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Ensures Visite has a Sistema column. Unlike i2TabFornitori, the Catch handles every
    ''' exception type, so a failed Open or any failure of either query also leads to the ALTER.
    ''' </summary>
    Private Sub i2TabVisiteTI()

        ' The connection string is built by joining the raw field texts with no quoting. Data
        ' Source and User are keywords the MySQL connector accepts for the server and the user ID.
        Dim cn As New MySqlConnection("Data Source=" + Principale.TextBoxiIndirizzo.Text + _
                                      ";Database=" + Principale.TextBoxiDatabase.Text + _
                                      ";User=" + Principale.TextBoxiUser.Text + _
                                      ";Password=" + Principale.TextBoxiPassword.Text + _
                                      ";Connect Timeout=30;")
        Dim sSQL As String
        Dim Cmd As MySqlCommand
        Dim Cmd2 As MySqlCommand
        Dim dRead As MySqlDataReader
        Dim dRead2 As MySqlDataReader


        Dim Ris
        Try


            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            sSQL = "SELECT count(Sistema) FROM Visite"
            Cmd = New MySqlCommand(sSQL, cn)
            dRead = Cmd.ExecuteReader
            dRead.Read()
            Ris = dRead.Item(0)
            ' The first reader is closed before the second command runs because a MySQL connection
            ' allows only one open reader at a time.
            dRead.Close()


            ' This counts rows whose Sistema is the empty string. Rows with NULL do not match, and
            ' count(Sistema) skips NULL values anyway.
            sSQL = "SELECT count(Sistema) FROM Visite WHERE Sistema=''"
            Cmd2 = New MySqlCommand(sSQL, cn)
            dRead2 = Cmd2.ExecuteReader
            dRead2.Read()
            Ris = dRead2.Item(0)
            dRead2.Close()
            If Ris > 0 Then

            End If

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If

        Catch ex As Exception
            ' The connection may still be open here if only a query failed, or closed if Open
            ' failed. In the second case Open is tried again and may throw out of the Sub.
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Rows that already exist get NULL for Sistema, because no DEFAULT is set.
            sSQL = "alter table Visite add column Sistema VARCHAR(255)"
            Dim Cmd1 = New MySqlCommand(sSQL, cn)
            Dim DtS1 As MySqlDataAdapter
            DtS1 = Cmd1.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Adds a DataControllo date column to Visite when the single probe on it fails, for any
    ''' reason.
    ''' </summary>
    Private Sub i2TabVisite()

        Dim cn As New MySqlConnection("Data Source=" + Principale.TextBoxiIndirizzo.Text + _
                                      ";Database=" + Principale.TextBoxiDatabase.Text + _
                                      ";User=" + Principale.TextBoxiUser.Text + _
                                      ";Password=" + Principale.TextBoxiPassword.Text + _
                                      ";Connect Timeout=30;")
        Dim sSQL As String
        Dim Cmd As MySqlCommand
        Dim dRead As MySqlDataReader

        Dim Ris
        Try


            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' The count covers only non-NULL dates; the probe exists to trigger the Catch, and the
            ' value itself is discarded.
            sSQL = "SELECT count(DataControllo) FROM Visite"
            Cmd = New MySqlCommand(sSQL, cn)
            dRead = Cmd.ExecuteReader
            dRead.Read()
            Ris = dRead.Item(0)
            dRead.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If

        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' No default is set, so existing visits have NULL in DataControllo until they are
            ' written.
            sSQL = "alter table Visite add column DataControllo date"
            Dim Cmd1 = New MySqlCommand(sSQL, cn)
            Dim DtS1 As MySqlDataAdapter
            DtS1 = Cmd1.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Checks three Scadenzario columns in sequence on one connection object. For example, if only
    ''' Buste is missing, the LAC and VISITA probes succeed and only Buste is added.
    ''' </summary>
    Private Sub i2TabScadenzario()

        Dim cn As New MySqlConnection("Data Source=" + Principale.TextBoxiIndirizzo.Text + _
                                      ";Database=" + Principale.TextBoxiDatabase.Text + _
                                      ";User=" + Principale.TextBoxiUser.Text + _
                                      ";Password=" + Principale.TextBoxiPassword.Text + _
                                      ";Connect Timeout=30;")
        Dim sSQL As String
        Dim Cmd As MySqlCommand
        Dim dRead As MySqlDataReader

        Dim Ris
        Try


            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            sSQL = "SELECT count(LAC) FROM Scadenzario"
            Cmd = New MySqlCommand(sSQL, cn)
            dRead = Cmd.ExecuteReader
            dRead.Read()
            Ris = dRead.Item(0)
            dRead.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' DEFAULT 0 fills existing rows with 0, and also any later insert that omits LAC.
            sSQL = "alter table Scadenzario add column LAC int DEFAULT 0"
            Dim Cmd1 = New MySqlCommand(sSQL, cn)
            Dim DtS1 As MySqlDataAdapter
            DtS1 = Cmd1.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try


        ' This block relies on the previous block having closed cn. An exception thrown from a
        ' Catch above leaves the Sub, so the later checks are skipped.
        Try


            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            sSQL = "SELECT count(VISITA) FROM Scadenzario"
            Cmd = New MySqlCommand(sSQL, cn)
            dRead = Cmd.ExecuteReader
            dRead.Read()
            Ris = dRead.Item(0)
            dRead.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Same pattern as LAC. Existing schedule rows start with VISITA at 0.
            sSQL = "alter table Scadenzario add column VISITA int DEFAULT 0"
            Dim Cmd1 = New MySqlCommand(sSQL, cn)
            Dim DtS1 As MySqlDataAdapter
            DtS1 = Cmd1.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try


            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            sSQL = "SELECT count(Buste) FROM Scadenzario"
            Cmd = New MySqlCommand(sSQL, cn)
            dRead = Cmd.ExecuteReader
            dRead.Read()
            Ris = dRead.Item(0)
            dRead.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' The last check. Buste is added with 0 for existing rows when its probe fails.
            sSQL = "alter table Scadenzario add column Buste int DEFAULT 0"
            Dim Cmd1 = New MySqlCommand(sSQL, cn)
            Dim DtS1 As MySqlDataAdapter
            DtS1 = Cmd1.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Adds a Numerazione column to Fatture when the probe on it fails, for any reason.
    ''' </summary>
    Private Sub i2TabFatture()

        Dim cn As New MySqlConnection("Data Source=" + Principale.TextBoxiIndirizzo.Text + _
                                      ";Database=" + Principale.TextBoxiDatabase.Text + _
                                      ";User=" + Principale.TextBoxiUser.Text + _
                                      ";Password=" + Principale.TextBoxiPassword.Text + _
                                      ";Connect Timeout=30;")
        Dim sSQL As String
        Dim Cmd As MySqlCommand
        Dim dRead As MySqlDataReader

        Dim Ris
        Try


            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            sSQL = "SELECT count(Numerazione) FROM Fatture"
            Cmd = New MySqlCommand(sSQL, cn)
            dRead = Cmd.ExecuteReader
            dRead.Read()
            Ris = dRead.Item(0)
            dRead.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' DEFAULT '' gives existing invoices empty text rather than NULL, so code reading the
            ' column sees a string.
            sSQL = "alter table Fatture add column Numerazione VARCHAR(50) DEFAULT ''"
            Dim Cmd1 = New MySqlCommand(sSQL, cn)
            Dim DtS1 As MySqlDataAdapter
            DtS1 = Cmd1.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Adds Prez3 to each of five content tables, one Try per table, in this order:
    ''' ContenutoFattura, ContenutoFatturaR, ContenutoRicevutaFiscale, ContenutoOrdinazione,
    ''' ContenutoPreventivo.
    ''' </summary>
    Private Sub i2TabFattPrez3()

        Dim cn As New MySqlConnection("Data Source=" + Principale.TextBoxiIndirizzo.Text + _
                                      ";Database=" + Principale.TextBoxiDatabase.Text + _
                                      ";User=" + Principale.TextBoxiUser.Text + _
                                      ";Password=" + Principale.TextBoxiPassword.Text + _
                                      ";Connect Timeout=30;")
        Dim sSQL As String
        Dim Cmd As MySqlCommand
        Dim dRead As MySqlDataReader

        Dim Ris
        Try


            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            sSQL = "SELECT count(Prez3) FROM ContenutoFattura"
            Cmd = New MySqlCommand(sSQL, cn)
            dRead = Cmd.ExecuteReader
            dRead.Read()
            Ris = dRead.Item(0)
            dRead.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' double(19,4) allows 19 digits in total, 4 of them after the decimal point, for
            ' example 123456789012345.6789. No default is set, so existing lines get NULL.
            sSQL = "alter table ContenutoFattura add column Prez3 double(19,4)"
            Dim Cmd1 = New MySqlCommand(sSQL, cn)
            Dim DtS1 As MySqlDataAdapter
            DtS1 = Cmd1.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Each table is probed on its own, so a table that already has Prez3 is left alone while
        ' later tables are still checked.
        Try


            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            sSQL = "SELECT count(Prez3) FROM ContenutoFatturaR"
            Cmd = New MySqlCommand(sSQL, cn)
            dRead = Cmd.ExecuteReader
            dRead.Read()
            Ris = dRead.Item(0)
            dRead.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Same column definition as ContenutoFattura, so the prices in both tables share the
            ' same precision.
            sSQL = "alter table ContenutoFatturaR add column Prez3 double(19,4)"
            Dim Cmd1 = New MySqlCommand(sSQL, cn)
            Dim DtS1 As MySqlDataAdapter
            DtS1 = Cmd1.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try


            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            sSQL = "SELECT count(Prez3) FROM ContenutoRicevutaFiscale"
            Cmd = New MySqlCommand(sSQL, cn)
            dRead = Cmd.ExecuteReader
            dRead.Read()
            Ris = dRead.Item(0)
            dRead.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Adds the column to receipt lines with the same type as the invoice tables.
            sSQL = "alter table ContenutoRicevutaFiscale add column Prez3 double(19,4)"
            Dim Cmd1 = New MySqlCommand(sSQL, cn)
            Dim DtS1 As MySqlDataAdapter
            DtS1 = Cmd1.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try


            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            sSQL = "SELECT count(Prez3) FROM ContenutoOrdinazione"
            Cmd = New MySqlCommand(sSQL, cn)
            dRead = Cmd.ExecuteReader
            dRead.Read()
            Ris = dRead.Item(0)
            dRead.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Adds the column to order lines with the same type.
            sSQL = "alter table ContenutoOrdinazione add column Prez3 double(19,4)"
            Dim Cmd1 = New MySqlCommand(sSQL, cn)
            Dim DtS1 As MySqlDataAdapter
            DtS1 = Cmd1.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Try


            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            sSQL = "SELECT count(Prez3) FROM ContenutoPreventivo"
            Cmd = New MySqlCommand(sSQL, cn)
            dRead = Cmd.ExecuteReader
            dRead.Read()
            Ris = dRead.Item(0)
            dRead.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Adds the column to quote lines with the same type; this is the last table checked.
            sSQL = "alter table ContenutoPreventivo add column Prez3 double(19,4)"
            Dim Cmd1 = New MySqlCommand(sSQL, cn)
            Dim DtS1 As MySqlDataAdapter
            DtS1 = Cmd1.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Adds the MaterialeD and MaterialeS columns to LentineScheda, but only MaterialeD is probed.
    ''' </summary>
    Private Sub i2TabLentineScheda()

        Dim cn As New MySqlConnection("Data Source=" + Principale.TextBoxiIndirizzo.Text + _
                                      ";Database=" + Principale.TextBoxiDatabase.Text + _
                                      ";User=" + Principale.TextBoxiUser.Text + _
                                      ";Password=" + Principale.TextBoxiPassword.Text + _
                                      ";Connect Timeout=30;")
        Dim sSQL As String
        Dim Cmd As MySqlCommand
        Dim dRead As MySqlDataReader

        Dim Ris
        Try


            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' The presence of MaterialeD stands in for both columns. If the probe passes,
            ' MaterialeS is not checked.
            sSQL = "SELECT count(MaterialeD) FROM LentineScheda"
            Cmd = New MySqlCommand(sSQL, cn)
            dRead = Cmd.ExecuteReader
            dRead.Read()
            Ris = dRead.Item(0)
            dRead.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' If this ALTER throws, the exception leaves the Sub before the MaterialeS statement
            ' runs.
            sSQL = "alter table LentineScheda add column MaterialeD VARCHAR(255) DEFAULT ''"
            Dim Cmd1 = New MySqlCommand(sSQL, cn)
            Dim DtS1 As MySqlDataAdapter
            DtS1 = Cmd1.ExecuteScalar
            ' MaterialeS has no probe of its own and is added in the same Catch, so the two
            ' columns are assumed to be created together.
            sSQL = "alter table LentineScheda add column MaterialeS VARCHAR(255) DEFAULT ''"
            Cmd1 = New MySqlCommand(sSQL, cn)
            Cmd1.ExecuteScalar()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Creates the Scheda21Punti table when probing it fails for any reason.
    ''' </summary>
    Private Sub i2Tab21Punti()

        Dim cn As New MySqlConnection("Data Source=" + Principale.TextBoxiIndirizzo.Text + _
                                      ";Database=" + Principale.TextBoxiDatabase.Text + _
                                      ";User=" + Principale.TextBoxiUser.Text + _
                                      ";Password=" + Principale.TextBoxiPassword.Text + _
                                      ";Connect Timeout=30;")
        Dim sSQL As String
        Dim Cmd As MySqlCommand
        Dim dRead As MySqlDataReader

        Dim Ris
        Try


            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' count(*) needs no particular column, so the probe tests only whether the table
            ' exists and can be reached.
            sSQL = "SELECT count(*) FROM Scheda21Punti"
            Cmd = New MySqlCommand(sSQL, cn)
            dRead = Cmd.ExecuteReader
            dRead.Read()
            Ris = dRead.Item(0)
            dRead.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' The statement is built in pieces, each starting with a space so the column
            ' definitions stay separated. It defines an auto-increment ID primary key plus the 27
            ' text fields CampoA1 to CampoA27, each VARCHAR(50).
            sSQL = "create table Scheda21Punti (ID INTEGER NOT NULL AUTO_INCREMENT primary key ,CampoA1 VARCHAR(50), CampoA2 VARCHAR(50),"
            sSQL = sSQL & " CampoA3 VARCHAR(50), CampoA4 VARCHAR(50), CampoA5 VARCHAR(50), CampoA6 VARCHAR(50), CampoA7 VARCHAR(50),"
            sSQL = sSQL & " CampoA8 VARCHAR(50), CampoA9 VARCHAR(50), CampoA10 VARCHAR(50), CampoA11 VARCHAR(50), CampoA12 VARCHAR(50),"
            sSQL = sSQL & " CampoA13 VARCHAR(50), CampoA14 VARCHAR(50), CampoA15 VARCHAR(50), CampoA16 VARCHAR(50), CampoA17 VARCHAR(50),"
            sSQL = sSQL & " CampoA18 VARCHAR(50), CampoA19 VARCHAR(50), CampoA20 VARCHAR(50), CampoA21 VARCHAR(50), CampoA22 VARCHAR(50),"
            sSQL = sSQL & " CampoA23 VARCHAR(50), CampoA24 VARCHAR(50), CampoA25 VARCHAR(50), CampoA26 VARCHAR(50), CampoA27 VARCHAR(50))"
            Dim Cmd1 = New MySqlCommand(sSQL, cn)
            Dim DtS1 As MySqlDataAdapter
            ' CREATE TABLE returns no rows, so ExecuteScalar only runs the statement here.
            DtS1 = Cmd1.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Creates the TessereFidelity table when its count(*) probe fails, with the same single-check
    ''' pattern as i2Tab21Punti.
    ''' </summary>
    Private Sub i2TabFidelity()

        Dim cn As New MySqlConnection("Data Source=" + Principale.TextBoxiIndirizzo.Text + _
                                      ";Database=" + Principale.TextBoxiDatabase.Text + _
                                      ";User=" + Principale.TextBoxiUser.Text + _
                                      ";Password=" + Principale.TextBoxiPassword.Text + _
                                      ";Connect Timeout=30;")
        Dim sSQL As String
        Dim Cmd As MySqlCommand
        Dim dRead As MySqlDataReader

        Dim Ris
        Try


            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            sSQL = "SELECT count(*) FROM TessereFidelity"
            Cmd = New MySqlCommand(sSQL, cn)
            dRead = Cmd.ExecuteReader
            dRead.Read()
            Ris = dRead.Item(0)
            dRead.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Defines an ID primary key, Codice, IDCliente and a DataIN date, then ten int
            ' counters PuntiA1 to PuntiA10 that default to 0, and four VARCHAR(255) notes. The
            ' pieces join on commas, so no leading spaces are needed.
            sSQL = "create table TessereFidelity (ID INTEGER NOT NULL AUTO_INCREMENT primary key ,Codice VARCHAR(50), IDCliente VARCHAR(50),"
            sSQL = sSQL & "DataIN date,PuntiA1 int DEFAULT 0,PuntiA2 int DEFAULT 0,PuntiA3 int DEFAULT 0,PuntiA4 int DEFAULT 0,PuntiA5 int DEFAULT 0,"
            sSQL = sSQL & "PuntiA6 int DEFAULT 0,PuntiA7 int DEFAULT 0,PuntiA8 int DEFAULT 0,PuntiA9 int DEFAULT 0,PuntiA10 int DEFAULT 0,"
            sSQL = sSQL & "Note1 VARCHAR(255),Note2 VARCHAR(255),Note3 VARCHAR(255),Note4 VARCHAR(255))"
            Dim Cmd1 = New MySqlCommand(sSQL, cn)
            Dim DtS1 As MySqlDataAdapter
            DtS1 = Cmd1.ExecuteScalar
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

    End Sub


End Class
