' Brings the schema of an Access database up to date; the file path comes from TextBox5. Each
' routine opens its own Jet OLE DB connection and runs a probe query inside a Try. Any exception
' from the probe is taken as the sign that a table, column or option row is missing, and the Catch
' then runs the CREATE TABLE, ALTER TABLE, DROP, UPDATE or INSERT statements that add it. The
' probe's value is read into a local and never used; only success or failure matters. Once a
' change is in place its probe succeeds, so a later run skips it, except TabTab03RF2, which leaves
' a populated Table03RF unchanged and so enters its Catch on every run.
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the IVAconsigliata column to Materiale when it is absent. Counting a column that does
    ''' not exist makes Jet throw, and that is what sends control to the Catch.
    ''' </summary>
    Private Sub TabMaterialeIVAconsigliata()
        Dim MyConnection3 As System.Data.OleDb.OleDbConnection
        Dim comando As String
        Dim Conto As Object

        ' The Data Source is the raw text of TextBox5, so an empty or wrong path makes Open or the
        ' probe fail, and the Catch below then runs too.
        MyConnection3 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            comando = "SELECT count(IVAconsigliata) FROM Materiale"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myReader3 As System.Data.OleDb.OleDbDataReader
            myReader3 = mySelectQuery3.ExecuteReader
            myReader3.Read()
            ' Conto is only read to confirm that the query returned a row. Its value decides
            ' nothing.
            Conto = myReader3(0)
            myReader3.Close()
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        Catch ex As Exception
            ' Any exception lands here, not only a missing column. If Open itself failed, this
            ' second Open is attempted. If the probe failed after Open, the connection is still
            ' open and the check skips reopening.
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            ' The new text column is added with no default, so existing Materiale rows hold Null
            ' in it.
            comando = "alter table Materiale add column IVAconsigliata text"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            ' ExecuteScalar is used just to run the DDL statement. Whatever it returns is
            ' discarded.
            Dim myCommand3 As System.Data.OleDb.OleDbDataAdapter = mySelectQuery3.ExecuteScalar
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates the StatCli table when a count over it fails. An existing table, even an empty one
    ''' with count 0, leaves the Catch untouched.
    ''' </summary>
    Private Sub TabStatCli()
        Dim MyConnection3 As System.Data.OleDb.OleDbConnection
        Dim comando As String
        Dim Conto As Object

        MyConnection3 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            comando = "SELECT count(*) FROM StatCli"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myReader3 As System.Data.OleDb.OleDbDataReader
            myReader3 = mySelectQuery3.ExecuteReader
            myReader3.Read()
            Conto = myReader3(0)
            myReader3.Close()
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        Catch ex As Exception
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            ' ID is a Counter (autonumber) primary key. Data and Ora are both Date columns, so a
            ' date and a time of day are stored in separate fields.
            comando = "create table StatCli (ID Counter primary key, IDCliente int,CodBar text(255), Descrizione text(255), Prezzo double, Data Date, Ora Date, Qta int, CH text, PAG text, IDMerce int, NomeCli text(255), IDDipendente int, NomeDip text(255))"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myCommand3 As System.Data.OleDb.OleDbDataAdapter = mySelectQuery3.ExecuteScalar
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates the two barcode queue tables. Only TabCodaStampaCodBar is probed, and
    ''' TabCodaCaricoCodBar is created in the same Catch on the assumption that it is missing too.
    ''' </summary>
    Private Sub TabCodaStampaCodBar()
        Dim MyConnection3 As System.Data.OleDb.OleDbConnection
        Dim comando As String
        Dim Conto As Object

        MyConnection3 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            comando = "SELECT count(*) FROM TabCodaStampaCodBar"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myReader3 As System.Data.OleDb.OleDbDataReader
            myReader3 = mySelectQuery3.ExecuteReader
            myReader3.Read()
            Conto = myReader3(0)
            myReader3.Close()
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        Catch ex As Exception
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            ' The load queue table is created first. This path expects neither table to exist: an
            ' error from this CREATE leaves the Catch before the second table is made.
            comando = "create table TabCodaCaricoCodBar (ID Counter primary key, CODBAR text(255), Modello text(255), Colore text(255), Prezzo double, Linea text(255))"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myCommand3 As System.Data.OleDb.OleDbDataAdapter = mySelectQuery3.ExecuteScalar
            ' The print queue repeats the load queue's columns and adds Pagina, Riga and Colonna,
            ' which hold a page and grid position for each queued entry.
            comando = "create table TabCodaStampaCodBar (ID Counter primary key, CODBAR text(255), Modello text(255), Colore text(255), Prezzo double, Linea text(255),Pagina int, Riga int, Colonna int)"
            Dim mySelectQuery4 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myCommand4 As System.Data.OleDb.OleDbDataAdapter = mySelectQuery4.ExecuteScalar
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Cuts Materiale down to one row per Merce value the first time it runs, then adds the
    ''' MerceDistinct column. That column acts as a marker: once it exists the probe succeeds and
    ''' the deduplication is never repeated.
    ''' </summary>
    Private Sub TabMaterialeDistinct()
        Dim MyConnection3 As System.Data.OleDb.OleDbConnection
        Dim comando As String
        Dim Conto As Object
        MyConnection3 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            ' Counting MerceDistinct fails only while the column is missing, that is, before the
            ' cleanup below has run on this database.
            comando = "SELECT count(MerceDistinct) FROM Materiale"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myReader3 As System.Data.OleDb.OleDbDataReader
            myReader3 = mySelectQuery3.ExecuteReader
            myReader3.Read()
            Conto = myReader3(0)
            myReader3.Close()
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        Catch ex As Exception

            'tolte tutte e rifatte
            comando = "SELECT count(*) FROM (SELECT Distinct(Merce) FROM Materiale)"
            ' The Catch does not reopen the connection before this query, so it runs on the
            ' connection as the Try left it. Conto becomes the number of distinct Merce values,
            ' with Null counted as one value. That count sizes the loop below so each group row is
            ' read once.
            Dim mySelectQuery As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myReader As System.Data.OleDb.OleDbDataReader
            myReader = mySelectQuery.ExecuteReader
            myReader.Read()
            Conto = myReader(0)
            myReader.Close()
            ' An empty Materiale gives Conto = 0, and the reader and delete loop are skipped.
            If Conto > 0 Then
                ' Grouping by Merce gives one row per Merce value, paired with its highest ID.
                comando = "SELECT Merce, Max(ID) FROM Materiale GROUP BY Merce ORDER BY Max(ID) DESC"
                Dim comandoquery As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
                Dim myreader2 As System.Data.OleDb.OleDbDataReader
                myreader2 = comandoquery.ExecuteReader
                ' Example: rows (ID 3, A), (7, A), (9, A), (4, B) give Conto = 2. The reader
                ' returns (A, 9) and then (B, 4), and the loop runs for I = 0 and I = 1.
                For I As Integer = 0 To Conto - 1
                    myreader2.Read()
                    ' This deletes every row of the group except the one with the highest ID. For
                    ' group (A, 9), IDs 3 and 7 go and 9 stays. A Null Merce never satisfies
                    ' Merce=?, so rows with Null Merce are all kept.
                    comando = "DELETE FROM Materiale WHERE Merce=? AND ID<>?"
                    Dim myCommand2 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
                    ' OleDb binds ? placeholders by position and ignores parameter names, so Merce
                    ' must be added before ID to match the SQL.
                    myCommand2.Parameters.AddWithValue("@Merce", myreader2(0))
                    myCommand2.Parameters.AddWithValue("@ID", myreader2(1))
                    Dim uno As System.Data.OleDb.OleDbDataAdapter = myCommand2.ExecuteScalar
                Next
                myreader2.Close()
            End If
            ' The deletes run without a transaction and each takes effect as it executes. The
            ' connection is then closed and reopened before the ALTER.
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            ' Adding the column is the last step, so the dedup is marked done only if every delete
            ' succeeded. The new column is left empty.
            comando = "alter table Materiale add column MerceDistinct int"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myCommand3 As System.Data.OleDb.OleDbDataAdapter = mySelectQuery3.ExecuteScalar
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds Table03RF with the Mod1 column, but only when the table has no rows. With rows
    ''' present nothing changes, and the probe fails again on the next call.
    ''' </summary>
    Private Sub TabTab03RF2()
        Dim MyConnection3 As System.Data.OleDb.OleDbConnection
        Dim comando As String
        Dim Conto As Object

        MyConnection3 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            ' Counting Mod1 fails while Table03RF lacks that column. It also fails if the table
            ' does not exist, and the count(*) below then throws out of the Catch.
            comando = "SELECT count(Mod1) FROM Table03RF"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myReader3 As System.Data.OleDb.OleDbDataReader
            myReader3 = mySelectQuery3.ExecuteReader
            myReader3.Read()
            Conto = myReader3(0)
            myReader3.Close()
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        Catch ex As Exception
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            ' Counts the rows to decide whether the table can be dropped without losing data.
            comando = "SELECT count(*) FROM Table03RF"
            Dim fine As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim codicefine As System.Data.OleDb.OleDbDataReader
            codicefine = fine.ExecuteReader
            codicefine.Read()
            Conto = codicefine(0)
            codicefine.Close()
            'SE NON ESISTE ALLORA NON C'è più perchè me la sono fatta con la vecchia modalità
            If Conto = 0 Then
                ' Dropping and recreating is the only way this code adds Mod1. It never uses ALTER
                ' TABLE here.
                comando = "DROP TABLE Table03RF"
                Dim mySelectQueryX As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
                Dim myComandoX As System.Data.OleDb.OleDbDataAdapter = mySelectQueryX.ExecuteScalar
                ' This is the same definition that TabTab03RF creates, so a table made by either
                ' method passes the Mod1 probe afterwards.
                comando = "create table Table03RF (ID Counter primary key, CODICE text(255), CampoA1 text(255), Note1 text(255),Mod1 int)"
                Dim mySelectQuery3XX As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
                Dim myCommand3XX As System.Data.OleDb.OleDbDataAdapter = mySelectQuery3XX.ExecuteScalar
            End If
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If

        End Try



    End Sub

    ''' <summary>
    ''' Creates the options table TORVALIOOpzioni when it is missing. It then makes sure each named
    ''' option row exists, inserting 'SI' and today's date for any missing one. AutoSaveDB is the
    ''' exception and gets 'Giorno'.
    ''' </summary>
    Private Sub TORVALIOOpzioni()
        Dim MyConnection3 As System.Data.OleDb.OleDbConnection
        Dim comando As String
        MyConnection3 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            ' The first Try only checks that the options table exists. Its Catch creates the table
            ' and seeds the two rows that are never checked individually later.
            comando = "SELECT count(*) FROM TORVALIOOpzioni"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myReader3 As System.Data.OleDb.OleDbDataReader
            myReader3 = mySelectQuery3.ExecuteReader
            myReader3.Read()
            Dim Conto = myReader3(0)

            myReader3.Close()
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        Catch ex As Exception
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            ' Each option row is one Descrizione key with three text states, two int values, two
            ' double values, three dates and a memo note.
            comando = "create table TORVALIOOpzioni (ID COUNTER primary key, Descrizione text(255), Stato1 text(255), Stato2 text(255), Stato3 text(255), Valore1 int, Valore2 int, Valore3 Double, Valore4 Double, Data1 Date , Data2 Date , Data3 Date , Note1 MEMO)"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myCommand3 As System.Data.OleDb.OleDbDataAdapter = mySelectQuery3.ExecuteScalar
            ' Today's date is put into the SQL as text through ToString, so its format follows the
            ' current culture and includes a midnight time. Jet must parse it back into the Date
            ' columns.
            comando = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('AvvisoCompleanni','SI','','',0,0,'0','0','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "',' ')"
            Dim mySelectQuery4 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myCommand4 As System.Data.OleDb.OleDbDataAdapter = mySelectQuery4.ExecuteScalar
            ' AutoSaveDB is inserted only when the table is first created. Unlike the options
            ' below, it has no later check that would add it to an existing table.
            comando = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('AutoSaveDB','Giorno','','',0,0,'0','0','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "',' ')"
            Dim mySelectQuery5 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myCommand5 As System.Data.OleDb.OleDbDataAdapter = mySelectQuery5.ExecuteScalar
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        End Try
        ' The same connection object is reused for each option. Each Try checks State first, so a
        ' connection left open by a failed step is reused, not opened twice.
        Try
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            ' SELECT * with a Descrizione filter returns zero or more rows. When the option is
            ' missing, Read returns False and there is no current row.
            comando = "SELECT * FROM TORVALIOOpzioni WHERE Descrizione='AutoCodIntEst'"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myReader3 As System.Data.OleDb.OleDbDataReader
            myReader3 = mySelectQuery3.ExecuteReader
            myReader3.Read()
            ' Reading column 0 with no current row throws. That exception is what signals a
            ' missing AutoCodIntEst and sends control to the insert in the Catch.
            Dim Conto = myReader3(0)
            myReader3.Close()
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        Catch ex As Exception
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            ' Every option added this way starts at 'SI' in Stato1, with zero values, blank states
            ' and today's date in all three date fields.
            comando = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('AutoCodIntEst','SI','','',0,0,'0','0','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "',' ')"
            Dim mySelectQuery4 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myCommand4 As System.Data.OleDb.OleDbDataAdapter = mySelectQuery4.ExecuteScalar
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        End Try
        Try
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            ' PrecedenzaListini uses the same probe-and-insert pattern: no row means reading
            ' column 0 throws, and the Catch inserts the default.
            comando = "SELECT * FROM TORVALIOOpzioni WHERE Descrizione='PrecedenzaListini'"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myReader3 As System.Data.OleDb.OleDbDataReader
            myReader3 = mySelectQuery3.ExecuteReader
            myReader3.Read()
            Dim Conto = myReader3(0)
            myReader3.Close()
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        Catch ex As Exception
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            comando = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('PrecedenzaListini','SI','','',0,0,'0','0','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "',' ')"
            Dim mySelectQuery4 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myCommand4 As System.Data.OleDb.OleDbDataAdapter = mySelectQuery4.ExecuteScalar
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        End Try
        Try
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            ' MarchioCE is checked the same way. An existing row, whatever its Stato1, is left as
            ' it is.
            comando = "SELECT * FROM TORVALIOOpzioni WHERE Descrizione='MarchioCE'"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myReader3 As System.Data.OleDb.OleDbDataReader
            myReader3 = mySelectQuery3.ExecuteReader
            myReader3.Read()
            Dim Conto = myReader3(0)
            myReader3.Close()
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        Catch ex As Exception
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            comando = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('MarchioCE','SI','','',0,0,'0','0','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "',' ')"
            Dim mySelectQuery4 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myCommand4 As System.Data.OleDb.OleDbDataAdapter = mySelectQuery4.ExecuteScalar
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        End Try
        Try
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            ' The Audio option is added with 'SI' when no row with that Descrizione exists.
            comando = "SELECT * FROM TORVALIOOpzioni WHERE Descrizione='Audio'"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myReader3 As System.Data.OleDb.OleDbDataReader
            myReader3 = mySelectQuery3.ExecuteReader
            myReader3.Read()
            Dim Conto = myReader3(0)
            myReader3.Close()
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        Catch ex As Exception
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            comando = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('Audio','SI','','',0,0,'0','0','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "',' ')"
            Dim mySelectQuery4 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myCommand4 As System.Data.OleDb.OleDbDataAdapter = mySelectQuery4.ExecuteScalar
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        End Try
        Try
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            ' AggiornamentoAutomatico is the last option checked. Its default row is inserted with
            ' 'SI' like the others.
            comando = "SELECT * FROM TORVALIOOpzioni WHERE Descrizione='AggiornamentoAutomatico'"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myReader3 As System.Data.OleDb.OleDbDataReader
            myReader3 = mySelectQuery3.ExecuteReader
            myReader3.Read()
            Dim Conto = myReader3(0)
            myReader3.Close()
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        Catch ex As Exception
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            comando = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('AggiornamentoAutomatico','SI','','',0,0,'0','0','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "',' ')"
            Dim mySelectQuery4 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myCommand4 As System.Data.OleDb.OleDbDataAdapter = mySelectQuery4.ExecuteScalar
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds a memo column Clan to Table19 and fills it from Note1 when the column is missing.
    ''' </summary>
    Private Sub Tab19Client()
        Dim MyConnection3 As System.Data.OleDb.OleDbConnection
        Dim comando As String
        Dim Conto As Object

        MyConnection3 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            ' The count fails only while Clan is absent, so the copy below runs once per database.
            comando = "SELECT count(Clan) FROM Table19"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myReader3 As System.Data.OleDb.OleDbDataReader
            myReader3 = mySelectQuery3.ExecuteReader
            myReader3.Read()
            Conto = myReader3(0)
            myReader3.Close()
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        Catch ex As Exception
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            ' A memo column is used, so Clan is not held to the 255-character limit of a text
            ' column.
            comando = "alter table Table19 add column Clan memo"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myCommand3 As System.Data.OleDb.OleDbDataAdapter = mySelectQuery3.ExecuteScalar
            ' Without a WHERE clause this copies Note1 into Clan on every existing row. Rows whose
            ' Note1 is Null get Null in Clan.
            comando = "UPDATE Table19 SET Clan=Note1"
            Dim mySelectQueryX As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myComandoX As System.Data.OleDb.OleDbDataAdapter = mySelectQueryX.ExecuteScalar
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates Table03RF when counting its rows fails. The new table already has Mod1, so
    ''' TabTab03RF2's probe succeeds on it.
    ''' </summary>
    Private Sub TabTab03RF()
        Dim MyConnection3 As System.Data.OleDb.OleDbConnection
        Dim comando As String
        Dim Conto As Object

        MyConnection3 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            comando = "SELECT count(*) FROM Table03RF"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myReader3 As System.Data.OleDb.OleDbDataReader
            myReader3 = mySelectQuery3.ExecuteReader
            myReader3.Read()
            Conto = myReader3(0)
            myReader3.Close()
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        Catch ex As Exception
            If MyConnection3.State = ConnectionState.Closed Then
                MyConnection3.Open()
            End If
            ' ID is an autonumber primary key. CODICE, CampoA1 and Note1 are 255-character text
            ' columns and Mod1 is an int.
            comando = "create table Table03RF (ID Counter primary key, CODICE text(255), CampoA1 text(255), Note1 text(255),Mod1 int)"
            Dim mySelectQuery3 As New System.Data.OleDb.OleDbCommand(comando, MyConnection3)
            Dim myCommand3 As System.Data.OleDb.OleDbDataAdapter = mySelectQuery3.ExecuteScalar
            If MyConnection3.State = ConnectionState.Open Then
                MyConnection3.Close()
            End If
        End Try
    End Sub

End Class
