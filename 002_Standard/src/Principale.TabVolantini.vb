Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Probes BAdvisor and, if it is missing, creates it and inserts one row of fixed three-digit
    ''' text values. The seed runs only in the Catch block, so an existing table is never reseeded,
    ''' even when it is empty.
    ''' </summary>
    Private Sub TabBAdvisor()
        Dim myConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim strsql As String
        Try
            If myConnection.State = ConnectionState.Closed Then myConnection.Open()
            strsql = "SELECT count(*) FROM BAdvisor"
            Dim ocmdcount As New OleDb.OleDbCommand(strsql, myConnection)
            Dim rdrcount As OleDb.OleDbDataReader = ocmdcount.ExecuteReader()
            rdrcount.Read()
            ' The value is discarded; when the table does not exist, ExecuteReader throws before
            ' this point, and that exception is what triggers table creation.
            Dim count = rdrcount(0)
            rdrcount.Close()
            If myConnection.State = ConnectionState.Open Then myConnection.Close()
        Catch exc As Exception
            ' If Open succeeded in the Try block and the SELECT then failed, the connection is
            ' still open here and is reused. If Open itself failed, a second Open is attempted,
            ' and its exception leaves the method after Finally runs.
            If myConnection.State = ConnectionState.Closed Then myConnection.Open()

            strsql = "create table BAdvisor (ID counter primary key,Bsso text(255),BTot text(255),Bica text(255),Bino text(255),Boni text(255),Bita text(255),Brio text(255),Bunt text(255),Bnet text(255))"
            Dim cmd1 As New OleDb.OleDbCommand(strsql, myConnection)
            ' A CREATE statement returns no row, so ExecuteScalar gives Nothing and the cast
            ' result is never read.
            Dim ds1 As OleDb.OleDbDataAdapter = CType(cmd1.ExecuteScalar(), OleDb.OleDbDataAdapter)

            ' Runs right after the CREATE on the same connection; if the CREATE throws, this seed
            ' row is not inserted.
            strsql = "INSERT INTO BAdvisor (Bsso,BTot,Bica,Bino,Boni,Bita,Brio,Bunt,Bnet) VALUES ('002','091','268','343','433','945','609','687','843')"
            Dim cmd As New OleDb.OleDbCommand(strsql, myConnection)
            Dim ds As OleDb.OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDb.OleDbDataAdapter)

            If myConnection.State = ConnectionState.Open Then myConnection.Close()
        Finally
            ' Finally disposes the connection on every path, including when a statement in the
            ' Catch block throws.
            myConnection.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Ensures an Item folder exists beside the database, then adds a memo column Immagine to Merce
    ''' if selecting it fails.
    ''' </summary>
    Private Sub TabProdottiImmagini()
        Dim myConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        ' The folder path comes from stripping "Database.mdb" out of the database path:
        ' "C:\Dati\Database.mdb" becomes "C:\Dati\Item\". The replace is case-sensitive, so
        ' "C:\Dati\Archivio.mdb" keeps its full name and gives "C:\Dati\Archivio.mdbItem\".
        If IO.Directory.Exists(TextBox5.Text.Replace("Database.mdb", "") & "Item\") = False Then System.IO.Directory.CreateDirectory(TextBox5.Text.Replace("Database.mdb", "") & "Item\")
        Dim strsql As String
        Try
            If myConnection.State = ConnectionState.Closed Then myConnection.Open()
            ' Counting the named column fails when only the column is absent, which sends control
            ' to the ALTER TABLE even though Merce exists.
            strsql = "SELECT count(Immagine) FROM Merce"
            Dim ocmdcount As New OleDb.OleDbCommand(strsql, myConnection)
            Dim rdrcount As OleDb.OleDbDataReader = ocmdcount.ExecuteReader()
            rdrcount.Read()
            Dim count = rdrcount(0)
            rdrcount.Close()
            If myConnection.State = ConnectionState.Open Then myConnection.Close()
        Catch exc As Exception
            If myConnection.State = ConnectionState.Closed Then myConnection.Open()

            ' If Merce itself is missing, this statement throws as well and the exception
            ' propagates to the caller.
            strsql = "alter table Merce add column Immagine memo"
            Dim cmd As New OleDb.OleDbCommand(strsql, myConnection)
            Dim ds As OleDb.OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDb.OleDbDataAdapter)

            If myConnection.State = ConnectionState.Open Then myConnection.Close()
        Finally
            myConnection.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Creates ContenutoVolantini if the probe fails. Each row holds three offer slots, each with a
    ''' title, a code, three text lines and a double price. The columns match OfferteVolantini
    ''' except that the image column is img rather than imgO and a Protocollo column is added.
    ''' </summary>
    Private Sub TabContenutoVolantini()
        Dim myConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim strsql As String
        Try
            If myConnection.State = ConnectionState.Closed Then myConnection.Open()
            strsql = "SELECT count(*) FROM ContenutoVolantini"
            Dim ocmdcount As New OleDb.OleDbCommand(strsql, myConnection)
            Dim rdrcount As OleDb.OleDbDataReader = ocmdcount.ExecuteReader()
            rdrcount.Read()
            Dim count = rdrcount(0)
            rdrcount.Close()
            If myConnection.State = ConnectionState.Open Then myConnection.Close()
        Catch exc As Exception
            If myConnection.State = ConnectionState.Closed Then myConnection.Open()

            strsql = "create table ContenutoVolantini (ID counter primary key,CodiceOfferta text(255),Titolo text(255),Titolo1 text(255),Codice1 text(255),riga11 text(255),riga12 text(255),riga13 text(255),prezz1 double,Titolo2 text(255),Codice2 text(255),riga21 text(255),riga22 text(255),riga23 text(255),prezz2 double,Titolo3 text(255),Codice3 text(255),riga31 text(255),riga32 text(255),riga33 text(255),prezz3 double,img memo,noteO memo,Protocollo text(255))"
            Dim cmd As New OleDb.OleDbCommand(strsql, myConnection)
            Dim ds As OleDb.OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDb.OleDbDataAdapter)

            If myConnection.State = ConnectionState.Open Then myConnection.Close()
        Finally
            myConnection.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Creates VolantiniTot if the probe fails, with one row per flyer header.
    ''' </summary>
    Private Sub TabVolantiniTot()
        Dim myConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim strsql As String
        Try
            If myConnection.State = ConnectionState.Closed Then myConnection.Open()
            strsql = "SELECT count(*) FROM VolantiniTot"
            Dim ocmdcount As New OleDb.OleDbCommand(strsql, myConnection)
            Dim rdrcount As OleDb.OleDbDataReader = ocmdcount.ExecuteReader()
            rdrcount.Read()
            Dim count = rdrcount(0)
            rdrcount.Close()
            If myConnection.State = ConnectionState.Open Then myConnection.Close()
        Catch exc As Exception
            If myConnection.State = ConnectionState.Closed Then myConnection.Open()
            ' Data1 and Validità are true date columns. The accented name Validità must be written
            ' exactly this way in any query that reads it.
            strsql = "create table VolantiniTot (ID counter primary key, Protocollo text(255),nome text(255), codice text(255), Titolo text(255), Data1 date, Validità date ,noteO memo)"
            Dim cmd As New OleDb.OleDbCommand(strsql, myConnection)
            Dim ds As OleDb.OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDb.OleDbDataAdapter)

            If myConnection.State = ConnectionState.Open Then myConnection.Close()
        Finally
            myConnection.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Creates DBVolantini if the probe fails and stores a single row holding the current database
    ''' path.
    ''' </summary>
    Private Sub TabVolantini()
        Dim myConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim strsql As String
        Try
            If myConnection.State = ConnectionState.Closed Then myConnection.Open()
            strsql = "SELECT count(*) FROM DBVolantini"
            Dim ocmdcount As New OleDb.OleDbCommand(strsql, myConnection)
            Dim rdrcount As OleDb.OleDbDataReader = ocmdcount.ExecuteReader()
            rdrcount.Read()
            Dim count = rdrcount(0)
            rdrcount.Close()
            If myConnection.State = ConnectionState.Open Then myConnection.Close()
        Catch exc As Exception
            If myConnection.State = ConnectionState.Closed Then myConnection.Open()
            ' ID is a plain int rather than a counter, so the INSERT below must supply the key
            ' value 1 itself.
            strsql = "create table DBVolantini (ID int primary key, DBV memo)"
            Dim cmd1 As New OleDb.OleDbCommand(strsql, myConnection)
            Dim ds1 As OleDb.OleDbDataAdapter = CType(cmd1.ExecuteScalar(), OleDb.OleDbDataAdapter)
            strsql = "INSERT INTO DBVolantini (ID,DBV) VALUES (1,?)"
            Dim cmd As New OleDb.OleDbCommand(strsql, myConnection)
            ' OleDb binds parameters to "?" placeholders by position, so the name "@DBV" is only a
            ' label. The value stored is the database path from TextBox5, as it was when the table
            ' was created.
            cmd.Parameters.AddWithValue("@DBV", TextBox5.Text)
            Dim ds As OleDb.OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDb.OleDbDataAdapter)

            If myConnection.State = ConnectionState.Open Then myConnection.Close()
        Finally
            myConnection.Dispose()
        End Try
    End Sub
    Private Sub TabOfferteVolantini()
        Dim myConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim strsql As String
        Try
            If myConnection.State = ConnectionState.Closed Then myConnection.Open()
            strsql = "SELECT count(*) FROM OfferteVolantini"
            Dim ocmdcount As New OleDb.OleDbCommand(strsql, myConnection)
            Dim rdrcount As OleDb.OleDbDataReader = ocmdcount.ExecuteReader()
            rdrcount.Read()
            ' Jet returns count(*) as an integer, so this conversion succeeds whenever the table
            ' exists; only a missing table leads to the Catch block.
            Dim count As Integer = rdrcount(0)
            rdrcount.Close()
            If myConnection.State = ConnectionState.Open Then myConnection.Close()
        Catch exc As Exception
            If myConnection.State = ConnectionState.Closed Then myConnection.Open()
            ' Same slot layout as ContenutoVolantini, but without Protocollo and with the image
            ' column named imgO.
            strsql = "create table OfferteVolantini (ID counter primary key,CodiceOfferta text(255),Titolo text(255),Titolo1 text(255),Codice1 text(255),riga11 text(255),riga12 text(255),riga13 text(255),prezz1 double,Titolo2 text(255),Codice2 text(255),riga21 text(255),riga22 text(255),riga23 text(255),prezz2 double,Titolo3 text(255),Codice3 text(255),riga31 text(255),riga32 text(255),riga33 text(255),prezz3 double,imgO memo,noteO memo)"
            Dim cmd As New OleDb.OleDbCommand(strsql, myConnection)
            Dim ds As OleDb.OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDb.OleDbDataAdapter)

            If myConnection.State = ConnectionState.Open Then myConnection.Close()
        Finally
            myConnection.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Creates DateListini if the probe fails. Each row holds a listino name, a date, and the user
    ''' name and password that go with it.
    ''' </summary>
    Private Sub TabDateListini()
        Dim myConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim strsql As String
        Try
            If myConnection.State = ConnectionState.Closed Then myConnection.Open()
            strsql = "SELECT count(*) FROM DateListini"
            Dim ocmdcount As New OleDb.OleDbCommand(strsql, myConnection)
            Dim rdrcount As OleDb.OleDbDataReader = ocmdcount.ExecuteReader()
            rdrcount.Read()
            Dim count = rdrcount(0)
            rdrcount.Close()
            If myConnection.State = ConnectionState.Open Then myConnection.Close()
        Catch exc As Exception
            If myConnection.State = ConnectionState.Closed Then myConnection.Open()
            ' Data is declared text(255) rather than date, so sorting or filtering on it compares
            ' strings, unlike the date columns in VolantiniTot.
            strsql = "create table DateListini (ID Counter primary key, Listino text(255),Data text(255),UserNameListino text(255),PasswordListino text(255))"
            Dim cmd As New OleDb.OleDbCommand(strsql, myConnection)
            Dim ds As OleDb.OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDb.OleDbDataAdapter)
            If myConnection.State = ConnectionState.Open Then myConnection.Close()
        Finally
            myConnection.Dispose()
        End Try
    End Sub
End Class
