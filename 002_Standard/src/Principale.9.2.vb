' Makes sure the Access database named in TextBox5 has the tables, columns and rows that this part
' of the form relies on, creating and filling any that are missing. Each method opens its own Jet
' OLE DB connection and runs a probe query. It treats any exception from that probe as a sign that
' the object is missing, and then builds it in the Catch block. The methods that create a rate
' table copy the ID of every row of a source table into it, with a set of four rates chosen by
' that row's date. The Finally block closes the connection on every path.
Imports System.Data.OleDb

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ensures the table AggiornamentiV exists; when the probe fails, the method creates the table
    ''' with a single row.
    ''' </summary>
    Private Sub TabAGGxAGG()
        ' The Jet provider opens the database file whose path is the current text of TextBox5;
        ' every method in this class builds its connection the same way.
        Dim ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False"
        Dim DBConnection As New OleDbConnection(ConnectionString)
        Dim comm As String
        Try
            ' A newly constructed connection starts Closed, so this check always leads to Open
            ' here.
            If DBConnection.State = ConnectionState.Closed Then
                DBConnection.Open()
            End If
            ' The count itself is discarded; the query only serves to throw when AggiornamentiV
            ' does not exist.
            comm = "SELECT count(*) FROM AggiornamentiV"
            Dim com As New OleDbCommand(comm, DBConnection)
            Dim R As OleDbDataReader = com.ExecuteReader()
            R.Read()
            Dim TrovatiN As Object = R.Item(0)
            R.Close()
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        Catch ex As Exception
            ' The probe may have failed after Open, leaving the connection open, or Open itself
            ' may have failed; in the second case this Open throws again and the error leaves the
            ' method after Finally runs.
            If DBConnection.State = ConnectionState.Closed Then
                DBConnection.Open()
            End If
            ' ExecuteScalar on a DDL statement returns Nothing, so the variable receives no
            ' adapter.
            comm = "create table AggiornamentiV (ID int primary key, Numero int)"
            Dim cmd3 As New OleDbCommand(comm, DBConnection)
            Dim da3 As OleDbDataAdapter = cmd3.ExecuteScalar()

            ' Seeds ID 1 with Numero 0; because ID is the primary key, this insert only succeeds
            ' on a freshly created, empty table, which is the only place it runs.
            comm = "INSERT INTO AggiornamentiV (ID,Numero) values (1,0)"
            Dim cmd1 As New OleDbCommand(comm, DBConnection)
            Dim da1 As OleDbDataAdapter = cmd1.ExecuteScalar()
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        Finally
            ' Runs on every exit path, including when a statement inside Catch throws; that
            ' exception then continues to the caller with the connection already closed.
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Adds the IPC column to Fatture when it is missing and sets it to 0 on every existing invoice
    ''' row.
    ''' </summary>
    Private Sub TabFatturaIvaPerCassa()
        Dim ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False"
        Dim DBConnection As New OleDbConnection(ConnectionString)
        Dim comm As String
        Try
            If DBConnection.State = ConnectionState.Closed Then
                DBConnection.Open()
            End If
            ' Counting a named column fails when that column does not exist, which is the
            ' condition that sends control to the Catch block.
            comm = "SELECT count(IPC) FROM Fatture"
            Dim com As New OleDbCommand(comm, DBConnection)
            Dim R As OleDbDataReader = com.ExecuteReader()
            R.Read()
            Dim TrovatiN As Object = R.Item(0)
            R.Close()
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        Catch ex As Exception
            If DBConnection.State = ConnectionState.Closed Then
                DBConnection.Open()
            End If
            ' A column added by ALTER TABLE holds Null in the existing rows, which the following
            ' UPDATE replaces.
            comm = "alter table Fatture add column IPC int"
            Dim cmd3 As New OleDbCommand(comm, DBConnection)
            Dim da3 As OleDbDataAdapter = cmd3.ExecuteScalar()

            ' Without a WHERE clause this sets IPC to 0 on every row of Fatture, so no existing
            ' row keeps a Null.
            comm = "UPDATE Fatture SET IPC=0"
            Dim cmd6 As New OleDbCommand(comm, DBConnection)
            cmd6.ExecuteScalar()

            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        Finally
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Inserts a blank MOD2 row into Table19 when none exists; unlike the other methods, this one
    ''' never creates a table.
    ''' </summary>
    Private Sub Tab19ModuloMOD2()
        Dim ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False"
        Dim DBConnection As New OleDbConnection(ConnectionString)
        Try
            If DBConnection.State = ConnectionState.Closed Then
                DBConnection.Open()
            End If
            Dim comm As String = "SELECT count(*) FROM Table19 WHERE CODICE='MOD2'"
            Dim com As New OleDbCommand(comm, DBConnection)
            Dim R As OleDbDataReader = com.ExecuteReader()
            R.Read()
            Dim TrovatiN As Object = R.Item(0)
            R.Close()
            ' TrovatiN is an Object, so the comparison is late bound; a count of 0 means no MOD2
            ' row, and a count of 1 or more leaves the table untouched.
            If TrovatiN = 0 Then
                ' The six CampoA fields are inserted as empty strings rather than Null.
                comm = "INSERT INTO Table19 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,CampoA6) VALUES ('MOD2','','','','','','')"
                Dim cmd As New OleDbCommand(comm, DBConnection)
                Dim da As OleDbDataAdapter = cmd.ExecuteScalar()
            End If
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        Catch ex As Exception
            ' Any error, including a missing Table19, is swallowed here; only the connection is
            ' closed, and the caller is not told.
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates IvaPreventivi when it is missing and fills it with one row of rates for each row of
    ''' Preventivi.
    ''' </summary>
    Private Sub TabIvaPreventivi()
        Dim ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False"
        Dim DBConnection As New OleDbConnection(ConnectionString)
        Dim comm As String
        Try
            If DBConnection.State = ConnectionState.Closed Then
                DBConnection.Open()
            End If
            comm = "SELECT count(*) FROM IvaPreventivi"
            Dim com As New OleDbCommand(comm, DBConnection)
            Dim R As OleDbDataReader = com.ExecuteReader()
            R.Read()
            Dim TrovatiN As Object = R.Item(0)
            R.Close()
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        Catch ex As Exception
            If DBConnection.State = ConnectionState.Closed Then
                DBConnection.Open()
            End If
            ' Counter is Jet's auto-increment type, so the inserts below leave ID out and let the
            ' database number the rows.
            comm = "create table IvaPreventivi (ID Counter primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            Dim cmd As New OleDbCommand(comm, DBConnection)
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar()
            ' The row count of the source table sets how many times the copy loop below reads.
            comm = "SELECT count(*) FROM Preventivi"
            Dim com As New OleDbCommand(comm, DBConnection)
            Dim R As OleDbDataReader = com.ExecuteReader()
            R.Read()
            Dim TrovatiN As Object = R.Item(0)
            R.Close()

            ' When Preventivi is empty, IvaPreventivi is created but stays empty.
            If TrovatiN > 0 Then
                comm = "SELECT ID,Giorno,Mese,Anno FROM Preventivi"
                Dim com7 As New OleDbCommand(comm, DBConnection)
                Dim R7 As OleDbDataReader = com7.ExecuteReader()
                ' Each pass does exactly one Read, so the loop assumes the SELECT returns the same
                ' number of rows that the count reported just before.
                For k As Integer = 0 To TrovatiN - 1
                    R7.Read()
                    ' The date is built as the text "Giorno/Mese/Anno" and converted with a
                    ' day-first culture, whatever the system date order. For example, 5, 3 and
                    ' 2012 give "5/3/2012", which is 5 March
                    ' 2012.
                    Dim dating As Date = Date.Parse(CStr(R7.Item(1) & "/" & R7.Item(2) & "/" & R7.Item(3)), New System.Globalization.CultureInfo("it-IT"))
                    ' The date thresholds pick the fourth rate: 16/9/2011 gives 20, 17/9/2011 and
                    ' 30/9/2013 give 21, and 1/10/2013 or later gives 22.
                    If dating < Date.Parse("17/09/2011", New System.Globalization.CultureInfo("it-IT")) Then
                        ' IVA1 to IVA3 are always 0, 4 and 10; only IVA4 depends on the date.
                        comm = "INSERT INTO IvaPreventivi (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,20)"
                    Else
                        If dating < Date.Parse("01/10/2013", New System.Globalization.CultureInfo("it-IT")) Then
                            comm = "INSERT INTO IvaPreventivi (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,21)"
                        Else
                            comm = "INSERT INTO IvaPreventivi (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,22)"
                        End If
                    End If
                    Dim cmd5 As New OleDbCommand(comm, DBConnection)
                    ' OLE DB binds "?" placeholders by position, so the parameter name is ignored,
                    ' and the value is the source row's ID stored in IDFattura.
                    cmd5.Parameters.AddWithValue("?", R7.Item(0))
                    Dim da5 As OleDbDataAdapter = cmd5.ExecuteScalar()
                Next
                ' The source reader stays open while each insert runs on the same connection, and
                ' it is closed only after the last row.
                R7.Close()
            End If
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        Finally
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same steps as TabIvaPreventivi, but builds IvaOrdinazioni from the rows of
    ''' Ordinazioni.
    ''' </summary>
    Private Sub TabIvaOrdinazioni()
        Dim ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False"
        Dim DBConnection As New OleDbConnection(ConnectionString)
        Dim comm As String
        Try
            If DBConnection.State = ConnectionState.Closed Then
                DBConnection.Open()
            End If
            comm = "SELECT count(*) FROM IvaOrdinazioni"
            Dim com As New OleDbCommand(comm, DBConnection)
            Dim R As OleDbDataReader = com.ExecuteReader()
            R.Read()
            Dim TrovatiN As Object = R.Item(0)
            R.Close()
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If

        Catch ex As Exception
            If DBConnection.State = ConnectionState.Closed Then
                DBConnection.Open()
            End If
            ' The column layout matches the other rate tables, so the same IDFattura and IVA1 to
            ' IVA4 fields are used for orders.
            comm = "create table IvaOrdinazioni (ID Counter primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            Dim cmd As New OleDbCommand(comm, DBConnection)
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar()
            comm = "SELECT count(*) FROM Ordinazioni"
            Dim com As New OleDbCommand(comm, DBConnection)
            Dim R As OleDbDataReader = com.ExecuteReader()
            R.Read()
            Dim TrovatiN As Object = R.Item(0)
            R.Close()

            ' With zero orders, the new table is left empty.
            If TrovatiN > 0 Then
                comm = "SELECT ID,Giorno,Mese,Anno FROM Ordinazioni"
                Dim com7 As New OleDbCommand(comm, DBConnection)
                Dim R7 As OleDbDataReader = com7.ExecuteReader()
                For k As Integer = 0 To TrovatiN - 1
                    R7.Read()
                    ' Giorno, Mese and Anno are joined with slashes and parsed day-first under
                    ' it-IT, as in the other copy loops.
                    Dim dating As Date = Date.Parse(CStr(R7.Item(1) & "/" & R7.Item(2) & "/" & R7.Item(3)), New System.Globalization.CultureInfo("it-IT"))
                    ' For example, an order dated 20/9/2011 fails the first test and passes the
                    ' second, so it gets 21 as IVA4.
                    If dating < Date.Parse("17/09/2011", New System.Globalization.CultureInfo("it-IT")) Then
                        comm = "INSERT INTO IvaOrdinazioni (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,20)"
                    Else
                        If dating < Date.Parse("01/10/2013", New System.Globalization.CultureInfo("it-IT")) Then
                            comm = "INSERT INTO IvaOrdinazioni (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,21)"
                        Else
                            comm = "INSERT INTO IvaOrdinazioni (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,22)"
                        End If
                    End If
                    Dim cmd5 As New OleDbCommand(comm, DBConnection)
                    ' The order's ID becomes the IDFattura value of its rate row.
                    cmd5.Parameters.AddWithValue("?", R7.Item(0))
                    Dim da5 As OleDbDataAdapter = cmd5.ExecuteScalar()
                Next
                R7.Close()
            End If
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        Finally
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds IvaRicFisc from RicevuteFiscali in the same way as the other rate tables.
    ''' </summary>
    Private Sub TabIvaRicFisc()
        Dim ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False"
        Dim DBConnection As New OleDbConnection(ConnectionString)
        Dim comm As String
        Try
            If DBConnection.State = ConnectionState.Closed Then
                DBConnection.Open()
            End If
            comm = "SELECT count(*) FROM IvaRicFisc"

            Dim com As New OleDbCommand(comm, DBConnection)
            Dim R As OleDbDataReader = com.ExecuteReader()
            R.Read()
            Dim TrovatiN As Object = R.Item(0)
            R.Close()
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        Catch ex As Exception
            If DBConnection.State = ConnectionState.Closed Then
                DBConnection.Open()
            End If
            comm = "create table IvaRicFisc (ID Counter primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            Dim cmd As New OleDbCommand(comm, DBConnection)
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar()
            ' The probe target is IvaRicFisc, but the source rows come from RicevuteFiscali.
            comm = "SELECT count(*) FROM RicevuteFiscali"
            Dim com As New OleDbCommand(comm, DBConnection)
            Dim R As OleDbDataReader = com.ExecuteReader()
            R.Read()
            Dim TrovatiN As Object = R.Item(0)
            R.Close()

            If TrovatiN > 0 Then
                comm = "SELECT ID,Giorno,Mese,Anno FROM RicevuteFiscali"
                Dim com7 As New OleDbCommand(comm, DBConnection)
                Dim R7 As OleDbDataReader = com7.ExecuteReader()
                ' The loop bound is the count read from RicevuteFiscali, converted late-bound from
                ' TrovatiN.
                For k As Integer = 0 To TrovatiN - 1
                    R7.Read()
                    Dim dating As Date = Date.Parse(CStr(R7.Item(1) & "/" & R7.Item(2) & "/" & R7.Item(3)), New System.Globalization.CultureInfo("it-IT"))
                    If dating < Date.Parse("17/09/2011", New System.Globalization.CultureInfo("it-IT")) Then
                        comm = "INSERT INTO IvaRicFisc (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,20)"
                    Else
                        If dating < Date.Parse("01/10/2013", New System.Globalization.CultureInfo("it-IT")) Then
                            ' A receipt dated from 17/9/2011 up to, but not including, 1/10/2013
                            ' is stored with 21.
                            comm = "INSERT INTO IvaRicFisc (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,21)"
                        Else
                            comm = "INSERT INTO IvaRicFisc (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,22)"
                        End If
                    End If
                    Dim cmd5 As New OleDbCommand(comm, DBConnection)
                    ' The receipt's ID is stored as IDFattura.
                    cmd5.Parameters.AddWithValue("?", R7.Item(0))
                    Dim da5 As OleDbDataAdapter = cmd5.ExecuteScalar()
                Next
                R7.Close()
            End If
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        Finally
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds IvaFattureR from FattureR in the same way as the other rate tables.
    ''' </summary>
    Private Sub TabIvaFattureR()
        Dim ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False"
        Dim DBConnection As New OleDbConnection(ConnectionString)
        Dim comm As String
        Try
            If DBConnection.State = ConnectionState.Closed Then
                DBConnection.Open()
            End If
            comm = "SELECT count(*) FROM IvaFattureR"
            Dim com As New OleDbCommand(comm, DBConnection)
            Dim R As OleDbDataReader = com.ExecuteReader()
            R.Read()
            Dim TrovatiN As Object = R.Item(0)
            R.Close()
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        Catch ex As Exception
            If DBConnection.State = ConnectionState.Closed Then
                DBConnection.Open()
            End If
            comm = "create table IvaFattureR (ID Counter primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            Dim cmd As New OleDbCommand(comm, DBConnection)
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar()
            ' FattureR supplies the rows, one rate row for each.
            comm = "SELECT count(*) FROM FattureR"
            Dim com As New OleDbCommand(comm, DBConnection)
            Dim R As OleDbDataReader = com.ExecuteReader()
            R.Read()
            Dim TrovatiN As Object = R.Item(0)
            R.Close()

            If TrovatiN > 0 Then
                comm = "SELECT ID,Giorno,Mese,Anno FROM FattureR"
                Dim com7 As New OleDbCommand(comm, DBConnection)
                Dim R7 As OleDbDataReader = com7.ExecuteReader()
                ' With a count of 3, k runs from 0 to 2, giving exactly three reads and three
                ' inserts.
                For k As Integer = 0 To TrovatiN - 1
                    R7.Read()
                    Dim dating As Date = Date.Parse(CStr(R7.Item(1) & "/" & R7.Item(2) & "/" & R7.Item(3)), New System.Globalization.CultureInfo("it-IT"))
                    ' The thresholds match the other rate tables.
                    If dating < Date.Parse("17/09/2011", New System.Globalization.CultureInfo("it-IT")) Then
                        comm = "INSERT INTO IvaFattureR (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,20)"
                    Else
                        If dating < Date.Parse("01/10/2013", New System.Globalization.CultureInfo("it-IT")) Then
                            comm = "INSERT INTO IvaFattureR (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,21)"
                        Else
                            comm = "INSERT INTO IvaFattureR (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,22)"
                        End If
                    End If
                    Dim cmd5 As New OleDbCommand(comm, DBConnection)
                    ' The FattureR row's ID becomes IDFattura.
                    cmd5.Parameters.AddWithValue("?", R7.Item(0))
                    Dim da5 As OleDbDataAdapter = cmd5.ExecuteScalar()
                Next
                R7.Close()
            End If
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        Finally
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Probes IvaFatture; when it is missing, creates OpzioniIva with one default row and then
    ''' IvaFatture, filled from Fatture.
    ''' </summary>
    Private Sub TabIvaFatture()
        Dim ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False"
        Dim DBConnection As New OleDbConnection(ConnectionString)
        Dim comm As String
        Try
            If DBConnection.State = ConnectionState.Closed Then
                DBConnection.Open()
            End If
            comm = "SELECT count(*) FROM IvaFatture"
            Dim com As New OleDbCommand(comm, DBConnection)
            Dim R As OleDbDataReader = com.ExecuteReader()
            R.Read()
            Dim TrovatiN As Object = R.Item(0)
            R.Close()
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        Catch ex As Exception
            If DBConnection.State = ConnectionState.Closed Then
                DBConnection.Open()
            End If
            ' OpzioniIva is created before IvaFatture, so if OpzioniIva already exists this
            ' statement throws and the method exits through Finally without creating IvaFatture.
            comm = "create table OpzioniIva (ID int primary key,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            Dim cmd3 As New OleDbCommand(comm, DBConnection)
            Dim da3 As OleDbDataAdapter = cmd3.ExecuteScalar()
            ' The single options row has ID 0 and holds the rates 0, 4, 10 and 22, the same set
            ' used for dates on or after 1/10/2013.
            comm = "INSERT INTO OpzioniIva (ID,IVA1,IVA2,IVA3,IVA4) VALUES (0,0,4,10,22)"
            Dim cmd4 As New OleDbCommand(comm, DBConnection)
            Dim da4 As OleDbDataAdapter = cmd4.ExecuteScalar()

            ' IvaFatture uses the same layout as the other rate tables.
            comm = "create table IvaFatture (ID Counter primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            Dim cmd As New OleDbCommand(comm, DBConnection)
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar()
            ' The invoice count drives the copy loop, and a count of 0 leaves IvaFatture empty.
            comm = "SELECT count(*) FROM Fatture"
            Dim com As New OleDbCommand(comm, DBConnection)
            Dim R As OleDbDataReader = com.ExecuteReader()
            R.Read()
            Dim TrovatiN As Object = R.Item(0)
            R.Close()

            If TrovatiN > 0 Then
                comm = "SELECT ID,Giorno,Mese,Anno FROM Fatture"
                Dim com7 As New OleDbCommand(comm, DBConnection)
                Dim R7 As OleDbDataReader = com7.ExecuteReader()
                For k As Integer = 0 To TrovatiN - 1
                    R7.Read()
                    ' An invoice row stored as 1, 10 and 2013 parses as 1 October 2013 and falls
                    ' into the 22 branch.
                    Dim dating As Date = Date.Parse(CStr(R7.Item(1) & "/" & R7.Item(2) & "/" & R7.Item(3)), New System.Globalization.CultureInfo("it-IT"))
                    If dating < Date.Parse("17/09/2011", New System.Globalization.CultureInfo("it-IT")) Then
                        comm = "INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,20)"
                    Else
                        If dating < Date.Parse("01/10/2013", New System.Globalization.CultureInfo("it-IT")) Then
                            comm = "INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,21)"
                        Else
                            comm = "INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,22)"
                        End If
                    End If
                    Dim cmd5 As New OleDbCommand(comm, DBConnection)
                    cmd5.Parameters.AddWithValue("?", R7.Item(0))
                    ' ExecuteScalar runs the insert; the value it returns is not used.
                    Dim da5 As OleDbDataAdapter = cmd5.ExecuteScalar()
                Next
                R7.Close()
            End If
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        Finally
            ' This close also covers an exception thrown while creating OpzioniIva or IvaFatture,
            ' or during the copy loop.
            If DBConnection.State = ConnectionState.Open Then
                DBConnection.Close()
            End If
        End Try

    End Sub

End Class
