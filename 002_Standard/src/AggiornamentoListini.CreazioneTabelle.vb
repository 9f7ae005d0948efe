' Ensures that a fixed set of per-supplier price-list tables exist in the local database reached
' through objConnectionLOC, and creates any missing one with the same thirteen-column layout.
' Every Tab method stands alone and follows one pattern. It opens the shared connection if it is
' closed and probes its table with a count query. When that probe raises any exception, it opens
' the connection again if needed and runs CREATE TABLE. Existing tables and their rows are left as
' they are, so each method can be called repeatedly. The methods share only objConnectionLOC, and
' each leaves it closed on normal return, so they can run in any order, but a caller that needs
' the connection open must reopen it afterwards.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Math
Imports System.Drawing.Color
Partial Public Class AggiornamentoListini
    Inherits System.Windows.Forms.Form

#Region "Dichiarazioni"


#End Region

    ''' <summary>
    ''' Makes sure the TreviColiseum table exists. It probes the table with a count query, and any
    ''' exception raised in the Try block is taken as a missing table, which leads to CREATE TABLE.
    ''' The rows already in the table are never touched.
    ''' </summary>
    Private Sub TabTreviColiseum()
        ' sql is declared outside the Try so both branches can use it, and the Catch assigns it
        ' afresh with = before appending, so no part of the probe text is carried into the CREATE
        ' statement.
        Dim sql As String
        Try
            ' A connection already open on entry is reused for the probe rather than reopened, but
            ' the Close below still runs, so a caller that held it open gets it back closed.
            If objConnectionLOC.State = ConnectionState.Closed Then
                ' If Open itself throws, for example when the data source cannot be reached,
                ' control also lands in the Catch, which tries Open once more; a second failure
                ' there leaves the Sub uncaught.
                objConnectionLOC.Open()
            End If
            ' An existing table, even an empty one, answers COUNT(*) with one row holding 0. So
            ' only a failing query reaches the Catch, never an empty table.
            sql = "SELECT count(*) FROM TreviColiseum"
            ' myCommand declared here is scoped to the Try block, which is why the Catch can
            ' declare a myCommand of its own without a name clash.
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            ' Against a missing table this call throws. The exception is the only existence test
            ' in this method, and nothing checks the count value.
            Dim myReader As OleDbDataReader = myCommand.ExecuteReader()
            ' Read must come before indexing, because reading a column of an OleDbDataReader that
            ' is not yet positioned on a row throws InvalidOperationException, and the Catch would
            ' then try to create a table that already exists.
            myReader.Read()
            ' Column 0 is read by position because Jet gives an unnamed expression such as
            ' count(*) a generated column name like Expr1000, so a lookup by name would depend on
            ' that generated name.
            Dim i As Object = myReader(0)
            ' The reader is closed before the connection, because an open reader keeps the
            ' connection busy and blocks any other command on it.
            myReader.Close()
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            ' The Catch can be reached after Open has already succeeded, when only the probe query
            ' failed. So Open is called only on a closed connection, because Open on an already
            ' open OleDbConnection throws InvalidOperationException.
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' ID COUNTER is the Jet/ACE autonumber type, and text(255) is the widest Jet text
            ' column. Every supplier table shares this layout, so a column change here must be
            ' repeated in every Tab method.
            sql = "create table TreviColiseum (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            ' Each appended piece begins with a space and the previous one ends with a comma, so
            ' "Modello text(255)," and " Calibro text(255)" join as "Modello text(255), Calibro
            ' text(255)", keeping every column definition separated.
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            ' Prices are stored as double, while the form fields that hold them are strings.
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            ' Only ID carries a key; CODBAR has no unique constraint, so two rows with the same
            ' barcode are both accepted by the table.
            sql += " Fornitore text(255))"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            ' For a DDL statement, ExecuteScalar just runs the command, because CREATE TABLE
            ' returns no rows.
            Dim objDataset1 As OleDbDataAdapter = myCommand.ExecuteScalar
            ' On normal completion every path leaves the connection closed, whatever its state on
            ' entry. If CREATE TABLE itself throws, the exception leaves the Sub and the
            ' connection stays open.
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same check-then-create as TabTreviColiseum, for the Vespa table.
    ''' </summary>
    Private Sub TabVespa()
        Dim sql As String
        ' Two calls on a fresh database show both paths: the first probe fails, so the table is
        ' created empty; the second probe returns 0, so the method just closes the connection and
        ' creates nothing.
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' These table names contain no spaces or reserved words, so Jet SQL accepts them
            ' unbracketed; a name with a space would need [ ] in both this query and the CREATE
            ' TABLE.
            sql = "SELECT count(*) FROM Vespa"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim myReader As OleDbDataReader = myCommand.ExecuteReader()
            myReader.Read()
            Dim i As Object = myReader(0)
            myReader.Close()
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "create table Vespa (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim objDataset1 As OleDbDataAdapter = myCommand.ExecuteScalar
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same check-then-create as TabTreviColiseum, for the Kering table.
    ''' </summary>
    Private Sub TabKering()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "SELECT count(*) FROM Kering"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim myReader As OleDbDataReader = myCommand.ExecuteReader()
            myReader.Read()
            Dim i As Object = myReader(0)
            myReader.Close()
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' Column order fixes ordinals for SELECT *: ID is 0, CODBAR 1, Linea 2, and so on up
            ' to Fornitore at 12, so any code reading these tables by position depends on this
            ' order staying the same.
            sql = "create table Kering (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim objDataset1 As OleDbDataAdapter = myCommand.ExecuteScalar
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same check-then-create as TabTreviColiseum, for the SnobMilano table.
    ''' </summary>
    Private Sub TabSnobMilano()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' The table name is written into the SQL text because identifiers cannot be passed as
            ' OLE DB parameters; here it is a literal, so no outside value enters the statement.
            sql = "SELECT count(*) FROM SnobMilano"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim myReader As OleDbDataReader = myCommand.ExecuteReader()
            myReader.Read()
            Dim i As Object = myReader(0)
            myReader.Close()
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' Calibro, Ponte and Asta are text, so sorting or comparing them goes character by
            ' character: "140" comes before "52", and a numeric order needs a conversion in the
            ' query.
            sql = "create table SnobMilano (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim objDataset1 As OleDbDataAdapter = myCommand.ExecuteScalar
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same check-then-create as TabTreviColiseum, for the LookOcchiali table.
    ''' </summary>
    Private Sub TabLookOcchiali()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "SELECT count(*) FROM LookOcchiali"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim myReader As OleDbDataReader = myCommand.ExecuteReader()
            myReader.Read()
            Dim i As Object = myReader(0)
            myReader.Close()
            ' Closing here puts the shared connection back in the Closed state that every Tab
            ' method tests on entry, so the next one called opens it fresh.
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "create table LookOcchiali (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            ' PrezzoA and PrezzoV hold binary floating point, so decimals such as 0.1 are
            ' approximated: adding 0.1 and 0.2 gives 0.30000000000000004, and totals need rounding
            ' before display or exact comparison.
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim objDataset1 As OleDbDataAdapter = myCommand.ExecuteScalar
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same check-then-create as TabTreviColiseum, for the Oakley table.
    ''' </summary>
    Private Sub TabOakley()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "SELECT count(*) FROM Oakley"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim myReader As OleDbDataReader = myCommand.ExecuteReader()
            myReader.Read()
            Dim i As Object = myReader(0)
            myReader.Close()
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' A freshly created table is empty, and the engine supplies ID on each insert from its
            ' counter, starting at 1 in a new table, so inserted rows need no ID value of their
            ' own.
            sql = "create table Oakley (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim objDataset1 As OleDbDataAdapter = myCommand.ExecuteScalar
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same check-then-create as TabTreviColiseum, for the FromanGroup table.
    ''' </summary>
    Private Sub TabFromanGroup()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "SELECT count(*) FROM FromanGroup"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            ' ExecuteReader runs synchronously, so the Sub returns only after the probe and, when
            ' needed, the CREATE have finished, and a caller can use the table right after the
            ' call.
            Dim myReader As OleDbDataReader = myCommand.ExecuteReader()
            myReader.Read()
            Dim i As Object = myReader(0)
            myReader.Close()
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' No column is declared NOT NULL, so a row may, for example, have PrezzoA set and
            ' PrezzoV empty, and readers of these tables then get DBNull for that field.
            sql = "create table FromanGroup (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim objDataset1 As OleDbDataAdapter = myCommand.ExecuteScalar
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same check-then-create as TabTreviColiseum, for the Diesse table.
    ''' </summary>
    Private Sub TabDiesse()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' With 250 rows the probe returns one row holding 250, and with no rows it returns 0;
            ' either way the Try ends normally and CREATE TABLE is skipped.
            sql = "SELECT count(*) FROM Diesse"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim myReader As OleDbDataReader = myCommand.ExecuteReader()
            myReader.Read()
            Dim i As Object = myReader(0)
            myReader.Close()
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' Jet SQL has no IF NOT EXISTS clause for CREATE TABLE, which is why existence is
            ' tested by running a query first.
            sql = "create table Diesse (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim objDataset1 As OleDbDataAdapter = myCommand.ExecuteScalar
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same check-then-create as TabTreviColiseum, for the Muller32 table.
    ''' </summary>
    Private Sub TabMuller32()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "SELECT count(*) FROM Muller32"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim myReader As OleDbDataReader = myCommand.ExecuteReader()
            myReader.Read()
            Dim i As Object = myReader(0)
            myReader.Close()
            ' After the reader is closed the connection still reports Open, so this branch runs
            ' and the connection is closed before the Sub returns.
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "create table Muller32 (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            ' No transaction wraps the CREATE, so once it succeeds the table exists for every
            ' later connection to the same database, whatever the caller does next.
            Dim objDataset1 As OleDbDataAdapter = myCommand.ExecuteScalar
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same check-then-create as TabTreviColiseum, for the Vega table.
    ''' </summary>
    Private Sub TabVega()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' Each Tab method names its table in two literals, this query and the CREATE below,
            ' and a rename has to change both.
            sql = "SELECT count(*) FROM Vega"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim myReader As OleDbDataReader = myCommand.ExecuteReader()
            myReader.Read()
            Dim i As Object = myReader(0)
            myReader.Close()
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' With one table per supplier, rows of different suppliers sit in separate tables even
            ' though each row also has a Fornitore column; nothing here ties that column's value
            ' to the table name.
            sql = "create table Vega (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim objDataset1 As OleDbDataAdapter = myCommand.ExecuteScalar
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same check-then-create as TabTreviColiseum, for the Silhouette table.
    ''' </summary>
    Private Sub TabSilhouette()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "SELECT count(*) FROM Silhouette"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            ' Any error from the count, including a syntax error from a mistyped name, is read as
            ' a missing table, and the CREATE below then builds a table under whatever name it
            ' spells.
            Dim myReader As OleDbDataReader = myCommand.ExecuteReader()
            myReader.Read()
            Dim i As Object = myReader(0)
            myReader.Close()
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "create table Silhouette (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim objDataset1 As OleDbDataAdapter = myCommand.ExecuteScalar
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same check-then-create as TabTreviColiseum, for the Polaroid table.
    ''' </summary>
    Private Sub TabPolaroid()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "SELECT count(*) FROM Polaroid"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim myReader As OleDbDataReader = myCommand.ExecuteReader()
            myReader.Read()
            Dim i As Object = myReader(0)
            myReader.Close()
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' The statement is a constant built in four steps, and it ends with "Fornitore
            ' text(255))", where the last parenthesis closes the column list opened after the
            ' table name.
            sql = "create table Polaroid (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim objDataset1 As OleDbDataAdapter = myCommand.ExecuteScalar
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same check-then-create as TabTreviColiseum, for the Inottica table.
    ''' </summary>
    Private Sub TabInottica()
        Dim sql As String
        Try
            ' If objConnectionLOC is Nothing, reading State throws NullReferenceException inside
            ' the Try, the Catch repeats the same read, and the exception leaves the Sub, so the
            ' field must be set before any Tab method runs.
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "SELECT count(*) FROM Inottica"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim myReader As OleDbDataReader = myCommand.ExecuteReader()
            myReader.Read()
            Dim i As Object = myReader(0)
            myReader.Close()
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "create table Inottica (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim objDataset1 As OleDbDataAdapter = myCommand.ExecuteScalar
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same check-then-create as TabTreviColiseum, for the ITALIA_INDEPENDENT table.
    ''' </summary>
    Private Sub TabItaliaIndipendent()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' The table is named ITALIA_INDEPENDENT, unlike the method. The count query and CREATE
            ' TABLE must use the same name, or after the first creation the CREATE fails with the
            ' table already present.
            sql = "SELECT count(*) FROM ITALIA_INDEPENDENT"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim myReader As OleDbDataReader = myCommand.ExecuteReader()
            myReader.Read()
            Dim i As Object = myReader(0)
            myReader.Close()
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' Jet compares table names without regard to case, so this CREATE and the probe above
            ' would still refer to the same table if their letter case differed.
            sql = "create table ITALIA_INDEPENDENT (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim objDataset1 As OleDbDataAdapter = myCommand.ExecuteScalar
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same check-then-create as TabTreviColiseum, for the CibaVision table.
    ''' </summary>
    Private Sub TabCibaVision()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' Each probe builds a new OleDbCommand on the shared connection, so no command text or
            ' state from one table's check is carried into the next method.
            sql = "SELECT count(*) FROM CibaVision"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim myReader As OleDbDataReader = myCommand.ExecuteReader()
            myReader.Read()
            Dim i As Object = myReader(0)
            myReader.Close()
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' A change to this layout reaches only tables created after it, because a table
            ' already present makes the probe succeed and this branch is skipped.
            sql = "create table CibaVision (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim objDataset1 As OleDbDataAdapter = myCommand.ExecuteScalar
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same check-then-create as TabTreviColiseum, for the Allison table.
    ''' </summary>
    Private Sub TabAllison()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' The count query returns only the single total to the client, so the data read by the
            ' probe stays one value whatever the table's row count.
            sql = "SELECT count(*) FROM Allison"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim myReader As OleDbDataReader = myCommand.ExecuteReader()
            myReader.Read()
            Dim i As Object = myReader(0)
            myReader.Close()
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "create table Allison (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim objDataset1 As OleDbDataAdapter = myCommand.ExecuteScalar
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same check-then-create as TabTreviColiseum, for the Visibilia table.
    ''' </summary>
    Private Sub TabVisibilia()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "SELECT count(*) FROM Visibilia"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim myReader As OleDbDataReader = myCommand.ExecuteReader()
            myReader.Read()
            Dim i As Object = myReader(0)
            myReader.Close()
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "create table Visibilia (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"
            Dim myCommand As New OleDbCommand(sql, objConnectionLOC)
            Dim objDataset1 As OleDbDataAdapter = myCommand.ExecuteScalar
            ' The Sub returns nothing and reports no outcome, so whether the table was found or
            ' created is visible only in the database itself.
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub



End Class
