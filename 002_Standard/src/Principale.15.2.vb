' Brings a MySQL database up to the layout the program expects, with one method per table or
' column, and each method opens its own connection built from the address, database, user and
' password text boxes. Most methods run a count query as a probe and treat any exception from it
' as a sign that the object is missing. The Catch block then creates the table or column and seeds
' it, and exceptions raised there reach the caller. The three IVA tables get one row per existing
' document, with the last rate chosen from that document's date. If filling one of them fails, it
' is dropped again, so a later run repeats the creation.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.Data.OleDb

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "Aggiornamento tabelle su MySql"

    ''' <summary>
    ''' Makes sure PermessoListini exists and holds a single row with ID 1. The value stored in
    ''' PassList depends on the install date recorded in DatiSoftware, or on today's date when
    ''' DatiSoftware has no rows.
    ''' </summary>
    Private Sub iTabPermessoListini()
        Dim connessione As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If connessione.State = ConnectionState.Closed Then connessione.Open()
            Dim sqlcomando As String = "SELECT count(*) FROM PermessoListini"
            Dim comando As New MySqlCommand(sqlcomando, connessione)
            Dim Lettore As MySqlDataReader = comando.ExecuteReader()
            ' Reading the count only proves the table can be queried, and the value itself is
            ' never used. An exception anywhere in this block sends control to the Catch, which
            ' assumes the table is missing.
            Lettore.Read()
            Dim i As Object = Lettore.Item(0)
            Lettore.Close()
            If connessione.State = ConnectionState.Open Then connessione.Close()
        Catch ex As Exception
            ' The Catch has no handler of its own, so a failure while creating or seeding the
            ' table propagates to the caller and may leave the connection open.
            If connessione.State = ConnectionState.Closed Then connessione.Open()
            Dim sqlcomando As String
            sqlcomando = "create table PermessoListini (ID int primary key, PassList VARCHAR(10))"
            Dim comando1 As New MySqlCommand(sqlcomando, connessione)
            Dim dataread1 As MySqlDataAdapter = comando1.ExecuteScalar
            ' DatiSoftware is counted first so the ID=0 lookup below runs only when the table has
            ' rows. Otherwise Read would return no row and the Item access would throw.
            sqlcomando = "SELECT count(*) FROM DatiSoftware"
            Dim comando3 As New MySqlCommand(sqlcomando, connessione)
            Dim Lettore1 As MySqlDataReader = comando3.ExecuteReader()
            Lettore1.Read()
            Dim con1 As Object = Lettore1.Item(0)
            Lettore1.Close()
            Dim DataOdierna As Date = Date.Today
            ' con1 is an Object holding the count, and this comparison with 0 is resolved at run
            ' time.
            If con1 > 0 Then
                sqlcomando = "SELECT DataInstall FROM DatiSoftware WHERE ID=0"
                Dim comando4 As New MySqlCommand(sqlcomando, connessione)
                Dim Lettore3 As MySqlDataReader = comando4.ExecuteReader()
                Lettore3.Read()
                ' Only the row with ID 0 is consulted. Its DataInstall value replaces today's date
                ' as the date that is compared with the cutoff.
                Dim DataInstallazione As Date = Lettore3.Item(0)
                Lettore3.Close()
                DataOdierna = DataInstallazione
            End If
            Dim DataDiConfronto As Date
            ' The cutoff is built from its year, month and day, independent of the current culture.
            DataDiConfronto = New Date(2013, 3, 20)

            ' The comparison is strict. For example, an install date of 2012-01-01 is not later
            ' than 2013-03-20, so the second INSERT runs. A date of 2013-03-21 selects the first
            ' INSERT and an empty PassList, and a date equal to the cutoff also takes the second
            ' branch.
            If DataOdierna > DataDiConfronto Then
                sqlcomando = "INSERT INTO PermessoListini (ID,PassList) values (1,'')"
            Else
                sqlcomando = "INSERT INTO PermessoListini (ID,PassList) values (1,'CHANGEME')"
            End If
            Dim comando2 As New MySqlCommand(sqlcomando, connessione)
            Dim dataread2 As MySqlDataAdapter = comando2.ExecuteScalar
            If connessione.State = ConnectionState.Open Then connessione.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same probe-then-create pattern as the methods around it: if ListiniV cannot be counted, it
    ''' is created and seeded with one row with ID 1 and Numero 0. When the table already exists,
    ''' its contents are left alone.
    ''' </summary>
    Private Sub iTabAGGxListini()
        Dim connessione As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If connessione.State = ConnectionState.Closed Then connessione.Open()
            Dim sqlcomando As String = "SELECT count(*) FROM ListiniV"
            Dim comando As New MySqlCommand(sqlcomando, connessione)
            Dim Lettore As MySqlDataReader = comando.ExecuteReader()
            Lettore.Read()
            Dim i As Object = Lettore.Item(0)
            Lettore.Close()
            If connessione.State = ConnectionState.Open Then connessione.Close()
        Catch ex As Exception
            If connessione.State = ConnectionState.Closed Then connessione.Open()
            Dim sqlcomando As String = "create table ListiniV (ID int primary key, Numero int)"
            Dim comando1 As New MySqlCommand(sqlcomando, connessione)
            Dim dataread1 As MySqlDataAdapter = comando1.ExecuteScalar
            ' The seed row lives only in the Catch path, so a table that exists but is empty stays
            ' empty.
            sqlcomando = "INSERT INTO ListiniV (ID,Numero) values (1,0)"
            Dim comando2 As New MySqlCommand(sqlcomando, connessione)
            Dim dataread2 As MySqlDataAdapter = comando2.ExecuteScalar
            If connessione.State = ConnectionState.Open Then connessione.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Works like iTabAGGxListini, but for AggiornamentiV, which is created with one row with ID 1
    ''' and Numero 0 when it cannot be counted.
    ''' </summary>
    Private Sub iTabAGGxAGG()
        Dim connessione As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If connessione.State = ConnectionState.Closed Then connessione.Open()
            Dim sqlcomando As String = "SELECT count(*) FROM AggiornamentiV"
            Dim comando As New MySqlCommand(sqlcomando, connessione)
            Dim Lettore As MySqlDataReader = comando.ExecuteReader()
            Lettore.Read()
            Dim i As Object = Lettore.Item(0)
            Lettore.Close()
            If connessione.State = ConnectionState.Open Then connessione.Close()
        Catch ex As Exception
            If connessione.State = ConnectionState.Closed Then connessione.Open()
            Dim sqlcomando As String = "create table AggiornamentiV (ID int primary key, Numero int)"
            Dim comando1 As New MySqlCommand(sqlcomando, connessione)
            Dim dataread1 As MySqlDataAdapter = comando1.ExecuteScalar
            sqlcomando = "INSERT INTO AggiornamentiV (ID,Numero) values (1,0)"
            Dim comando2 As New MySqlCommand(sqlcomando, connessione)
            Dim dataread2 As MySqlDataAdapter = comando2.ExecuteScalar
            If connessione.State = ConnectionState.Open Then connessione.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the IPC column to Fatture when the column is absent. Counting IPC fails when the column
    ''' does not exist, and that failure is what triggers the ALTER.
    ''' </summary>
    Private Sub iTabFatturaIvaPerCassa()
        Dim connessione As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If connessione.State = ConnectionState.Closed Then connessione.Open()
            Dim sqlcomando As String = "SELECT count(IPC) FROM Fatture"
            Dim comando As New MySqlCommand(sqlcomando, connessione)
            Dim Lettore As MySqlDataReader = comando.ExecuteReader()
            Lettore.Read()
            Dim i As Object = Lettore.Item(0)
            Lettore.Close()
            If connessione.State = ConnectionState.Open Then connessione.Close()
        Catch ex As Exception
            If connessione.State = ConnectionState.Closed Then connessione.Open()
            ' The new column starts as NULL for every existing invoice, so the UPDATE that follows
            ' sets it to 0 on all of them.
            Dim sqlcomando As String = "alter table Fatture add column IPC int"
            Dim comando1 As New MySqlCommand(sqlcomando, connessione)
            Dim dataread1 As MySqlDataAdapter = comando1.ExecuteScalar
            ' The UPDATE has no WHERE clause and touches every row, but it runs only on the pass
            ' that has just added the column.
            sqlcomando = "UPDATE Fatture SET IPC=0"
            comando1 = New MySqlCommand(sqlcomando, connessione)
            comando1.ExecuteScalar()
            If connessione.State = ConnectionState.Open Then connessione.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure Table19 has a row whose CODICE is MOD2, inserting one with the six CampoA fields
    ''' empty when the count is 0. Unlike the other methods, it never creates the table.
    ''' </summary>
    Private Sub iTab19ModuloMOD2()
        Dim connessione As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If connessione.State = ConnectionState.Closed Then connessione.Open()
            Dim sqlcomando As String = "SELECT count(*) FROM Table19 WHERE CODICE='MOD2'"
            Dim comando As New MySqlCommand(sqlcomando, connessione)
            Dim Lettore As MySqlDataReader = comando.ExecuteReader()
            Lettore.Read()
            Dim i As Object = Lettore.Item(0)
            Lettore.Close()
            ' i is the boxed count, so this comparison with 0 is late-bound. When one or more MOD2
            ' rows already exist, nothing is inserted.
            If i = 0 Then
                sqlcomando = "INSERT INTO Table19 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,CampoA6) VALUES ('MOD2','','','','','','')"
                Dim comando1 As New MySqlCommand(sqlcomando, connessione)
                Dim dataread As MySqlDataAdapter = comando1.ExecuteScalar
            End If
            If connessione.State = ConnectionState.Open Then connessione.Close()
        Catch ex As Exception
            ' Every exception is swallowed here after the connection is closed, so a missing
            ' Table19 or a failed insert leaves no trace for the caller.
            If connessione.State = ConnectionState.Open Then connessione.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Creates IvaPreventivi when it cannot be counted, then fills it with one row per row of
    ''' Preventivi. The IVA columns are 0, 4 and 10, and IVA4 is 20 or 21 depending on the quote's
    ''' date.
    ''' </summary>
    Private Sub iTabIvaPreventivi()
        Dim connessione As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If connessione.State = ConnectionState.Closed Then connessione.Open()
            Dim sqlcomando As String = "SELECT count(*) FROM IvaPreventivi"
            Dim comando As New MySqlCommand(sqlcomando, connessione)
            Dim Lettore As MySqlDataReader = comando.ExecuteReader()
            Lettore.Read()
            Dim i As Object = Lettore.Item(0)
            Lettore.Close()
            If connessione.State = ConnectionState.Open Then connessione.Close()
        Catch ex As Exception
            If connessione.State = ConnectionState.Closed Then connessione.Open()
            ' ID is AUTO_INCREMENT, so the INSERTs below supply only IDFattura and the four rates.
            Dim sqlcomando As String = "create table IvaPreventivi (ID INTEGER NOT NULL AUTO_INCREMENT primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            Dim comando1 As New MySqlCommand(sqlcomando, connessione)
            Dim dataread1 As MySqlDataAdapter = comando1.ExecuteScalar
            ' This inner Try guards the filling step only. If it fails, the new table is dropped
            ' so the outer probe fails again on the next run and the whole creation is repeated.
            Try
            sqlcomando = "SELECT count(*) FROM Preventivi"
            Dim comando2 As New MySqlCommand(sqlcomando, connessione)
            Dim Lettore As MySqlDataReader = comando2.ExecuteReader()
            Lettore.Read()
            Dim i As Object = Lettore.Item(0)
            Lettore.Close()
            ' With an empty Preventivi, the new table is left empty and the second connection is
            ' never opened.
            If i > 0 Then
                sqlcomando = "SELECT ID,Giorno,Mese,Anno FROM Preventivi"
                Dim comando3 As New MySqlCommand(sqlcomando, connessione)
                Dim Lettore1 As MySqlDataReader = comando3.ExecuteReader()
                ' The inserts need a second connection because the first one is busy streaming
                ' Lettore1 until that reader is closed.
                Dim connessione2 As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
                connessione2.Open()
                ' The loop runs exactly count times and calls Read once per pass. This relies on
                ' the SELECT returning the same number of rows that the earlier count reported.
                For k As Integer = 0 To (i - 1)
                    Lettore1.Read()
                    Dim DataScontrino As Date
                    ' Builds the date from Giorno, Mese and Anno as numbers, independent of the
                    ' current culture in the same way as the cutoff.
                    DataScontrino = New Date(CInt(Lettore1.Item(3)), CInt(Lettore1.Item(2)), CInt(Lettore1.Item(1)))
                    ' The cutoff is held as an Object, so the comparison below is late-bound. A
                    ' date strictly before 2011-09-17 gets 20 in IVA4, and that day or any later
                    ' one gets 21. For example, Giorno 5, Mese 3, Anno 2011 gives 2011-03-05,
                    ' which yields 20.
                    Dim DataNuovaIVA As Object = New Date(2011, 9, 17)
                    If DataScontrino < DataNuovaIVA Then
                        ' IDFattura takes the document's ID, read from column 0 of the reader.
                        sqlcomando = "INSERT INTO IvaPreventivi (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & Lettore1.Item(0) & ",0,4,10,20)"
                    Else
                        sqlcomando = "INSERT INTO IvaPreventivi (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & Lettore1.Item(0) & ",0,4,10,21)"
                    End If
                    Dim comando4 As New MySqlCommand(sqlcomando, connessione2)
                    Dim dataread2 As MySqlDataAdapter = comando4.ExecuteScalar
                Next
                connessione2.Close()
                Lettore1.Close()
            End If
            Catch exRiempimento As Exception
                ' Closing the first connection here also discards any reader still open on it, and
                ' the connection is then reopened so the DROP can run.
                If connessione.State = ConnectionState.Open Then connessione.Close()
                connessione.Open()
                Dim comando5 As New MySqlCommand("drop table IvaPreventivi", connessione)
                comando5.ExecuteNonQuery()
                connessione.Close()
                ' The original exception is rethrown after cleanup, and it skips the outer close
                ' below.
                Throw
            End Try
            ' Reached only when filling succeeds, or when the new table was created and Preventivi
            ' is empty.
            If connessione.State = ConnectionState.Open Then connessione.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same creation and filling as iTabIvaPreventivi, but reading Ordinazioni and writing
    ''' IvaOrdinazioni. The same date cutoff decides between 20 and 21 for IVA4, and the table is
    ''' dropped and the exception rethrown if filling fails.
    ''' </summary>
    Private Sub iTabIvaOrdinazioni()
        Dim connessione As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If connessione.State = ConnectionState.Closed Then connessione.Open()
            Dim sqlcomando As String = "SELECT count(*) FROM IvaOrdinazioni"
            Dim comando As New MySqlCommand(sqlcomando, connessione)
            Dim Lettore As MySqlDataReader = comando.ExecuteReader()
            Lettore.Read()
            Dim i As Object = Lettore.Item(0)
            Lettore.Close()
            If connessione.State = ConnectionState.Open Then connessione.Close()
        Catch ex As Exception
            If connessione.State = ConnectionState.Closed Then connessione.Open()
            Dim sqlcomando As String = "create table IvaOrdinazioni (ID INTEGER NOT NULL AUTO_INCREMENT primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            Dim comando1 As New MySqlCommand(sqlcomando, connessione)
            Dim dataread1 As MySqlDataAdapter = comando1.ExecuteScalar
            Try
            sqlcomando = "SELECT count(*) FROM Ordinazioni"
            Dim comando2 As New MySqlCommand(sqlcomando, connessione)
            Dim Lettore As MySqlDataReader = comando2.ExecuteReader()
            Lettore.Read()
            Dim i As Object = Lettore.Item(0)
            Lettore.Close()
            If i > 0 Then
                sqlcomando = "SELECT ID,Giorno,Mese,Anno FROM Ordinazioni"
                Dim comando3 As New MySqlCommand(sqlcomando, connessione)
                Dim Lettore1 As MySqlDataReader = comando3.ExecuteReader()
                Dim connessione2 As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
                connessione2.Open()
                ' Each of the count rows is read in turn, and its insert goes through connessione2
                ' because connessione still carries the open reader.
                For k As Integer = 0 To (i - 1)
                    Lettore1.Read()
                    Dim DataScontrino As Date
                    ' Column 3 is Anno, column 2 is Mese and column 1 is Giorno, matching the
                    ' order of the SELECT above. A value that forms no valid date throws, and the
                    ' table is then dropped.
                    DataScontrino = New Date(CInt(Lettore1.Item(3)), CInt(Lettore1.Item(2)), CInt(Lettore1.Item(1)))
                    Dim DataNuovaIVA As Object = New Date(2011, 9, 17)
                    If DataScontrino < DataNuovaIVA Then
                        sqlcomando = "INSERT INTO IvaOrdinazioni (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & Lettore1.Item(0) & ",0,4,10,20)"
                    Else
                        sqlcomando = "INSERT INTO IvaOrdinazioni (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & Lettore1.Item(0) & ",0,4,10,21)"
                    End If
                    Dim comando4 As New MySqlCommand(sqlcomando, connessione2)
                    Dim dataread2 As MySqlDataAdapter = comando4.ExecuteScalar
                Next
                connessione2.Close()
                Lettore1.Close()
            End If
            Catch exRiempimento As Exception
                ' Cleanup mirrors the Preventivi case: close, reopen, drop IvaOrdinazioni, then
                ' rethrow.
                If connessione.State = ConnectionState.Open Then connessione.Close()
                connessione.Open()
                Dim comando5 As New MySqlCommand("drop table IvaOrdinazioni", connessione)
                comando5.ExecuteNonQuery()
                connessione.Close()
                Throw
            End Try
            If connessione.State = ConnectionState.Open Then connessione.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same creation and filling as iTabIvaPreventivi, but reading RicevuteFiscali and writing
    ''' IvaRicFisc, one row per receipt. IVA4 is 20 before 2011-09-17 and 21 from that day on.
    ''' </summary>
    Private Sub iTabIvaRicFisc()
        Dim connessione As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If connessione.State = ConnectionState.Closed Then connessione.Open()
            Dim sqlcomando As String = "SELECT count(*) FROM IvaRicFisc"
            Dim comando As New MySqlCommand(sqlcomando, connessione)
            Dim Lettore As MySqlDataReader = comando.ExecuteReader()
            Lettore.Read()
            Dim i As Object = Lettore.Item(0)
            Lettore.Close()
            If connessione.State = ConnectionState.Open Then connessione.Close()
        Catch ex As Exception
            If connessione.State = ConnectionState.Closed Then connessione.Open()
            Dim sqlcomando As String = "create table IvaRicFisc (ID INTEGER NOT NULL AUTO_INCREMENT primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            Dim comando1 As New MySqlCommand(sqlcomando, connessione)
            Dim dataread1 As MySqlDataAdapter = comando1.ExecuteScalar
            Try
            sqlcomando = "SELECT count(*) FROM RicevuteFiscali"
            Dim comando2 As New MySqlCommand(sqlcomando, connessione)
            Dim Lettore As MySqlDataReader = comando2.ExecuteReader()
            Lettore.Read()
            Dim i As Object = Lettore.Item(0)
            Lettore.Close()
            ' When RicevuteFiscali has no rows, only the empty IvaRicFisc table is created.
            If i > 0 Then
                sqlcomando = "SELECT ID,Giorno,Mese,Anno FROM RicevuteFiscali"
                Dim comando3 As New MySqlCommand(sqlcomando, connessione)
                Dim Lettore1 As MySqlDataReader = comando3.ExecuteReader()
                Dim connessione2 As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
                connessione2.Open()
                For k As Integer = 0 To (i - 1)
                    Lettore1.Read()
                    Dim DataScontrino As Date
                    ' For example, Giorno 17, Mese 9, Anno 2011 gives exactly the cutoff date. It
                    ' is not earlier, so the Else branch stores 21.
                    DataScontrino = New Date(CInt(Lettore1.Item(3)), CInt(Lettore1.Item(2)), CInt(Lettore1.Item(1)))
                    Dim DataNuovaIVA As Object = New Date(2011, 9, 17)
                    If DataScontrino < DataNuovaIVA Then
                        sqlcomando = "INSERT INTO IvaRicFisc (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & Lettore1.Item(0) & ",0,4,10,20)"
                    Else
                        sqlcomando = "INSERT INTO IvaRicFisc (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & Lettore1.Item(0) & ",0,4,10,21)"
                    End If
                    Dim comando4 As New MySqlCommand(sqlcomando, connessione2)
                    Dim dataread2 As MySqlDataAdapter = comando4.ExecuteScalar
                Next
                connessione2.Close()
                Lettore1.Close()
            End If
            Catch exRiempimento As Exception
                ' If any read or insert fails, IvaRicFisc is dropped before rethrowing, so a
                ' partly filled table never survives to pass the next probe.
                If connessione.State = ConnectionState.Open Then connessione.Close()
                connessione.Open()
                Dim comando5 As New MySqlCommand("drop table IvaRicFisc", connessione)
                comando5.ExecuteNonQuery()
                connessione.Close()
                Throw
            End Try
            ' Closes the connection after a successful fill. The exception path has already closed
            ' it before rethrowing.
            If connessione.State = ConnectionState.Open Then connessione.Close()
        End Try
    End Sub

#End Region

End Class
