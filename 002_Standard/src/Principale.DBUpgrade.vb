' Brings Access databases up to the schema the rest of the form expects, with one private step per
' change. Each step opens its own Jet 4.0 connection, usually to the file named in TextBox5. It
' then runs a probe query on a table or column and treats any exception from that probe as the
' sign that the change is still due. The CREATE TABLE, ALTER TABLE, seeding INSERTs or text
' rewrites therefore all run inside the Catch block. getOledbSchemaTable and
' RimpiazzaStringaAccess are shared helpers that take a connection the calling step has already
' opened. The steps share no state beyond the database files and the TextBox5 path.
Imports System.Data.OleDb
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates AnagraficaDip when it is absent: SELECT count(*) throws on a missing table, which
    ''' sends control to the Catch. The count itself is never used. An error raised inside the
    ''' Catch, for example when the file cannot be opened at all, reaches the caller after Finally
    ''' closes the connection.
    ''' </summary>
    Private Sub TabeFReedom()
        ' The connection string is rebuilt from TextBox5.Text on each call, so the step always
        ' works on the path currently in that box.
        Dim connessione1 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim SQL As String
        Try
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()

            SQL = "SELECT count(*) FROM AnagraficaDip"
            Dim cmd As New OleDbCommand(SQL, connessione1)
            Dim dr As OleDbDataReader = cmd.ExecuteReader
            dr.Read()
            Dim trov = dr(0)
            dr.Close()
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        Catch ex As Exception
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()
            ' Text columns are declared without a size, so Jet gives them its default text length;
            ' ID is an AutoNumber key.
            SQL = "create table AnagraficaDip (ID Counter primary key, Numero text, Tipologia text, Set1 text)"
            Dim cmd As New OleDbCommand(SQL, connessione1)
            Dim adapter As OleDbDataAdapter = cmd.ExecuteScalar
        Finally
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same probe-then-create pattern as TabeFReedom, here for a Statistica table with three text
    ''' value columns.
    ''' </summary>
    Private Sub TabRinnovo()
        Dim connessione1 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim SQL As String
        Try
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()

            SQL = "SELECT count(*) FROM Statistica"
            Dim cmd As New OleDbCommand(SQL, connessione1)
            Dim dr As OleDbDataReader = cmd.ExecuteReader
            dr.Read()
            Dim trov = dr(0)
            dr.Close()
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        Catch ex As Exception
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()
            SQL = "create table Statistica (ID Counter primary key, Valore1 text, Valore2 text, Valore3 text)"
            Dim cmd As New OleDbCommand(SQL, connessione1)
            Dim adapter As OleDbDataAdapter = cmd.ExecuteScalar
        Finally
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Compares CampoA1 of the ROL row in Table19 with Codifica applied to DBOLcorrente.Text. When
    ''' they differ, it overwrites CampoA6, CampoA1, CampoA3 and CampoA4 with Codifica-encoded
    ''' constants and tells the user a sync may be needed. The Catch is empty, so any failure here,
    ''' including a missing table, does not reach the caller.
    ''' </summary>
    Private Sub TAB19DBOnLine()
        Dim connessione1 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()
            Dim SQL As String = "SELECT CampoA1 FROM Table19 WHERE CODICE='ROL'"
            Dim cmd As New OleDbCommand(SQL, connessione1)
            Dim dr As OleDbDataReader = cmd.ExecuteReader
            ' If no ROL row exists, Read returns False and reading dr(0) throws, so nothing is
            ' written.
            dr.Read()
            Dim trov = dr(0)
            dr.Close()
            ' The stored value is already encoded, so both sides pass through Codifica with the
            ' same second argument, 8, for equal settings to compare equal.
            If trov <> Codifica(DBOLcorrente.Text, 8) Then
                SQL = "UPDATE Table19 SET CampoA6='" & Codifica("dbserver.example", 8) & "', CampoA1='" & Codifica("dbutente", 8) & "', CampoA3='" & Codifica("dbutente", 8) & "', CampoA4='" & Codifica("PASSWORD_PLACEHOLDER", 8) & "' Where CODICE='ROL'"
                cmd = New OleDbCommand(SQL, connessione1)
                Dim adapter As OleDbDataAdapter = cmd.ExecuteScalar
                MsgBox("Per Le Funzioni di Rete OnLine POTREBBE essere necessario SINCRONIZZARE il sistema.", MsgBoxStyle.Information)
            End If
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        Catch ex As Exception
        Finally
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Adds a text column PAG, filled with 'Contanti', to each table whose name ends in Temp or
    ''' starts with StoricoTemp. XMLMultiploTemp.PAG serves as the marker that this has already been
    ''' done.
    ''' </summary>
    Private Sub DBDatabase01()
        Dim connessione1 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim SQL As String
        Try
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()

            SQL = "SELECT count(PAG) FROM XMLMultiploTemp"
            Dim cmd As New OleDbCommand(SQL, connessione1)
            Dim dr As OleDbDataReader = cmd.ExecuteReader
            dr.Read()
            Dim trov = dr(0)
            dr.Close()
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        Catch ex As Exception
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()
            ' Every user table is loaded in full only to get its name; ToString on each DataTable
            ' yields the TableName that getOledbSchemaTable sets.
            Dim arr As List(Of DataTable) = getOledbSchemaTable(connessione1)
            Dim conta As Integer = arr.Count
            For x As Integer = 0 To conta - 1
                ' Examples: StoricoTempVendite (18 chars) matches the prefix test, VenditeTemp
                ' (11) matches the suffix test here, and XTemp (5) is handled by the shorter-name
                ' branch below.
                If arr(x).ToString.Length > 10 Then
                    If arr(x).ToString.Substring(0, 11) = "StoricoTemp" Then
                        ' If a matched table already has PAG, this ALTER throws and the exception
                        ' leaves the loop, so tables later in the list are not changed.
                        SQL = "alter table " & arr(x).ToString & " add column PAG text(255)"
                        Dim cmd As New OleDbCommand(SQL, connessione1)
                        Dim adapter As OleDbDataAdapter = cmd.ExecuteScalar
                        SQL = "UPDATE " & arr(x).ToString & " SET PAG='Contanti'"
                        cmd = New OleDbCommand(SQL, connessione1)
                        cmd.ExecuteScalar()
                    ElseIf arr(x).ToString.Substring(arr(x).ToString.Length - 4, 4) = "Temp" Then
                        SQL = "alter table " & arr(x).ToString & " add column PAG text(255)"
                        Dim cmd As New OleDbCommand(SQL, connessione1)
                        Dim adapter As OleDbDataAdapter = cmd.ExecuteScalar
                        SQL = "UPDATE " & arr(x).ToString & " SET PAG='Contanti'"
                        cmd = New OleDbCommand(SQL, connessione1)
                        cmd.ExecuteScalar()
                    End If
                ElseIf arr(x).ToString.Length > 3 Then
                    ' Names of 4 to 10 characters reach this test. The Length > 3 guard keeps the
                    ' Substring start from going negative, so names of 3 or fewer characters are
                    ' skipped.
                    If arr(x).ToString.Substring(arr(x).ToString.Length - 4, 4) = "Temp" Then
                        SQL = "alter table " & arr(x).ToString & " add column PAG text(255)"
                        Dim cmd As New OleDbCommand(SQL, connessione1)
                        Dim adapter As OleDbDataAdapter = cmd.ExecuteScalar
                        SQL = "UPDATE " & arr(x).ToString & " SET PAG='Contanti'"
                        cmd = New OleDbCommand(SQL, connessione1)
                        cmd.ExecuteScalar()
                    End If
                End If
            Next
        Finally
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Upgrades Upgrade.mdb in the startup folder, keyed on LuxOttica.Potere. It rewrites Rey to
    ''' Ray in two of that file's tables and adds three columns to every table in it. It then
    ''' applies the same rewrite to two tables of the main database.
    ''' </summary>
    Private Sub DBUpgrade01()
        Dim connessione1 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Upgrade.mdb;Persist Security Info=False")
        Dim SQL As String
        Try
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()

            SQL = "SELECT count(Potere) FROM LuxOttica"
            Dim cmd As New OleDbCommand(SQL, connessione1)
            Dim dr As OleDbDataReader = cmd.ExecuteReader
            dr.Read()
            Dim trov = dr(0)
            dr.Close()
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        Catch ex As Exception
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()
            ' The rewrite runs before the new columns are added and only on this first pass,
            ' because a later run finds LuxOttica.Potere and skips the Catch.
            RimpiazzaStringaAccess("LuxOttica", "Linea", "Rey", "Ray", connessione1)
            RimpiazzaStringaAccess("Listini", "Linea", "Rey", "Ray", connessione1)
            ' Every user table in Upgrade.mdb, not just LuxOttica, gets Potere, Durata and TipoPM.
            ' Each column is set to a default right after it is added, so existing rows hold a
            ' value instead of Null.
            Dim arr As List(Of DataTable) = getOledbSchemaTable(connessione1)
            Dim conta As Integer = arr.Count
            For x As Integer = 0 To conta - 1
                SQL = "alter table " & arr(x).ToString & " add column Potere text(255)"
                Dim cmd As New OleDbCommand(SQL, connessione1)
                Dim adapter As OleDbDataAdapter = cmd.ExecuteScalar
                ' '0,00' is stored as text with a comma decimal separator, the same default
                ' TabMerceLacLenti writes into Merce.
                SQL = "UPDATE " & arr(x).ToString & " SET Potere='0,00'"
                cmd = New OleDbCommand(SQL, connessione1)
                cmd.ExecuteScalar()

                SQL = "alter table " & arr(x).ToString & " add column Durata int"
                cmd = New OleDbCommand(SQL, connessione1)
                cmd.ExecuteScalar()
                SQL = "UPDATE " & arr(x).ToString & " SET Durata=0"
                cmd = New OleDbCommand(SQL, connessione1)
                cmd.ExecuteScalar()

                SQL = "alter table " & arr(x).ToString & " add column TipoPM text(255)"
                cmd = New OleDbCommand(SQL, connessione1)
                cmd.ExecuteScalar()
                SQL = "UPDATE " & arr(x).ToString & " SET TipoPM=''"
                cmd = New OleDbCommand(SQL, connessione1)
                cmd.ExecuteScalar()
            Next
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
            ' The main database from TextBox5 gets the same Rey to Ray rewrite in Merce.Campo5 and
            ' Table20.CampoA6, on a second connection opened after the first is closed.
            Dim connessione2 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
            If connessione2.State = ConnectionState.Closed Then connessione2.Open()
            RimpiazzaStringaAccess("Merce", "Campo5", "Rey", "Ray", connessione2)
            RimpiazzaStringaAccess("Table20", "CampoA6", "Rey", "Ray", connessione2)
            If connessione2.State = ConnectionState.Open Then connessione2.Close()
        Finally
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns one fully filled DataTable per user table, each named after its source table. The
    ''' connection must already be open, because GetOleDbSchemaTable needs it.
    ''' </summary>
    Public Function getOledbSchemaTable(ByVal dbCon As System.Data.OleDb.OleDbConnection) As List(Of DataTable)
        Dim ListTables As New List(Of DataTable)()
        Dim myDataSet As New DataSet
        ' In the Tables schema rowset, column 2 is TABLE_NAME and column 3 is TABLE_TYPE;
        ' all-Nothing restrictions return tables of every type.
        For Each row As DataRow In dbCon.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, Nothing}).Rows
            ' Only rows of type TABLE pass, which leaves out views and the SYSTEM TABLE and ACCESS
            ' TABLE entries of the Access catalog.
            If row(3) = "TABLE" Then
                Dim tableName As String = DirectCast(row(2), String)
                ' Backticks quote the table name so names containing spaces still form a valid
                ' SELECT.
                Dim myDataAdapter As New System.Data.OleDb.OleDbDataAdapter( _
                    String.Concat("SELECT * FROM `", tableName, "`"), _
                    dbCon)
                myDataAdapter.Fill(myDataSet)
                ' A fresh DataSet per table makes Tables(0) the table just filled; reusing one
                ' DataSet would leave Tables(0) on the first table read.
                Dim myDataTable As DataTable = myDataSet.Tables(0)
                myDataTable.TableName = tableName
                ListTables.Add(myDataTable)
                myDataSet.Dispose()
                myDataSet = New DataSet()
            End If
        Next
        myDataSet.Clear()
        myDataSet.Dispose()
        Return ListTables
    End Function

    ''' <summary>
    ''' Replaces StringaOLD with StringaNEW inside one column, updating matched rows one at a time
    ''' by ID. The caller passes an open connection, and the table needs an ID column.
    ''' </summary>
    Sub RimpiazzaStringaAccess(ByVal Tabella As String, ByVal Colonna As String, ByVal StringaOLD As String, ByVal StringaNEW As String, ByVal objConnectionLOC As OleDb.OleDbConnection)
        ' The count sets how many rows the loop below reads. Jet's LIKE is case-insensitive while
        ' String.Replace is case-sensitive, so a value containing rey is counted and then written
        ' back unchanged.
        Dim SQL = "SELECT count(*) FROM " & Tabella & " WHERE " & Colonna & " LIKE '%" & StringaOLD & "%'"
        Dim comm As New OleDbCommand(SQL, objConnectionLOC)
        Dim Secch As OleDbDataReader = comm.ExecuteReader
        Secch.Read()
        Dim cont As Integer = Secch(0)
        Secch.Close()
        If cont > 0 Then 'Se trova almeno una scheda da rimpiazzare
            SQL = "SELECT ID," & Colonna & " FROM " & Tabella & " WHERE " & Colonna & " LIKE '%" & StringaOLD & "%'"
            Dim comm1 As New OleDbCommand(SQL, objConnectionLOC)
            Dim Secch1 As OleDbDataReader = comm1.ExecuteReader
            For x As Integer = 0 To cont - 1
                Secch1.Read()
                ' Example: with Rey and Ray, a value Rey l'uno becomes Ray l'uno and is sent as
                ' 'Ray l''uno'. Quotes are doubled after the replacement, so the stored text is
                ' exactly Ray l'uno.
                SQL = "UPDATE  " & Tabella & " SET " & Colonna & "='" & Secch1(1).ToString.Replace(StringaOLD, StringaNEW).Replace("'", "''") & "' WHERE ID=" & Secch1(0)
                Dim commUPD As New OleDbCommand(SQL, objConnectionLOC)
                Dim Upd As OleDbDataAdapter = commUPD.ExecuteScalar()
            Next
            Secch1.Close()
        End If
    End Sub

    ''' <summary>
    ''' Creates DurataLAC and seeds it, one INSERT each, with six Durata values: 0, 1, 7, 15, 30 and
    ''' 180. The table is new, so the AutoNumber IDs follow that insertion order.
    ''' </summary>
    Private Sub TabDurataLAC()
        Dim connessione1 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim SQL As String
        Try
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()

            SQL = "SELECT count(*) FROM DurataLAC"
            Dim cmd As New OleDbCommand(SQL, connessione1)
            Dim dr As OleDbDataReader = cmd.ExecuteReader
            dr.Read()
            Dim trov = dr(0)
            dr.Close()
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        Catch ex As Exception
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()
            SQL = "create table DurataLAC (ID COUNTER primary key, Durata int)"
            Dim cmd As New OleDbCommand(SQL, connessione1)
            Dim adapter As OleDbDataAdapter = cmd.ExecuteScalar
            SQL = "INSERT INTO DurataLAC (Durata) VALUES (0)"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()
            SQL = "INSERT INTO DurataLAC (Durata) VALUES (1)"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()
            SQL = "INSERT INTO DurataLAC (Durata) VALUES (7)"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()
            SQL = "INSERT INTO DurataLAC (Durata) VALUES (15)"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()
            SQL = "INSERT INTO DurataLAC (Durata) VALUES (30)"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()
            SQL = "INSERT INTO DurataLAC (Durata) VALUES (180)"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()
        Finally
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Creates TipologieMerce with five rows, one per type. Each row holds four caption strings in
    ''' Dato01 to Dato04, and SOLUZIONE uses '-' in all four.
    ''' </summary>
    Private Sub TabTipologieMerce()
        Dim connessione1 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim SQL As String
        Try
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()

            SQL = "SELECT count(*) FROM TipologieMerce"
            Dim cmd As New OleDbCommand(SQL, connessione1)
            Dim dr As OleDbDataReader = cmd.ExecuteReader
            dr.Read()
            Dim trov = dr(0)
            dr.Close()
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        Catch ex As Exception
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()
            SQL = "create table TipologieMerce (ID COUNTER primary key, Tipologia text(255), Dato01 text(255), Dato02 text(255), Dato03 text(255), Dato04 text(255))"
            Dim cmd As New OleDbCommand(SQL, connessione1)
            Dim adapter As OleDbDataAdapter = cmd.ExecuteScalar
            SQL = "INSERT INTO TipologieMerce (Tipologia,Dato01,Dato02,Dato03,Dato04) VALUES ('VISTA','Calibro','Asta','Ponte','Colore')"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()
            SQL = "INSERT INTO TipologieMerce (Tipologia,Dato01,Dato02,Dato03,Dato04) VALUES ('SOLE','Calibro','Asta','Ponte','Colore')"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()
            SQL = "INSERT INTO TipologieMerce (Tipologia,Dato01,Dato02,Dato03,Dato04) VALUES ('LENTE','Trattamento','Cilindro','Diametri','Colore')"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()
            SQL = "INSERT INTO TipologieMerce (Tipologia,Dato01,Dato02,Dato03,Dato04) VALUES ('LAC','Materiale','R.Base','Diametro','Colore')"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()
            SQL = "INSERT INTO TipologieMerce (Tipologia,Dato01,Dato02,Dato03,Dato04) VALUES ('SOLUZIONE','-','-','-','-')"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()
        Finally
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Adds Potere, Durata and TipoPM to Merce with the same defaults DBUpgrade01 uses. Only Durata
    ''' is probed, so if Potere already exists without Durata the first ALTER throws and the other
    ''' two columns are not added.
    ''' </summary>
    Private Sub TabMerceLacLenti()
        Dim connessione1 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim SQL As String
        Try
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()

            SQL = "SELECT count(Durata) FROM Merce"
            Dim cmd As New OleDbCommand(SQL, connessione1)
            Dim dr As OleDbDataReader = cmd.ExecuteReader
            dr.Read()
            Dim trov = dr(0)
            dr.Close()
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        Catch ex As Exception
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()
            SQL = "alter table Merce add column Potere text(255)"
            Dim cmd As New OleDbCommand(SQL, connessione1)
            Dim adapter As OleDbDataAdapter = cmd.ExecuteScalar
            SQL = "UPDATE Merce SET Potere='0,00'"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()

            SQL = "alter table Merce add column Durata int"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()
            SQL = "UPDATE Merce SET Durata=0"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()

            SQL = "alter table Merce add column TipoPM text(255)"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()
            SQL = "UPDATE Merce SET TipoPM=''"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()
        Finally
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Adds PrezzoIntero, copied from each row's existing Prezzo, then PercentualeSconto set to
    ''' zero. The probe checks PercentualeSconto, the column added last. A run that stops between
    ''' the two will therefore try to add PrezzoIntero again on the next call, and that ALTER will
    ''' throw.
    ''' </summary>
    Private Sub TabStatCliSconto()
        Dim connessione1 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim SQL As String
        Try
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()

            SQL = "SELECT count(PercentualeSconto) FROM StatCli"
            Dim cmd As New OleDbCommand(SQL, connessione1)
            Dim dr As OleDbDataReader = cmd.ExecuteReader
            dr.Read()
            Dim trov = dr(0)
            dr.Close()
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        Catch ex As Exception
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()
            SQL = "alter table StatCli add column PrezzoIntero double"
            Dim cmd As New OleDbCommand(SQL, connessione1)
            Dim adapter As OleDbDataAdapter = cmd.ExecuteScalar
            SQL = "UPDATE StatCli SET PrezzoIntero=Prezzo"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()

            SQL = "alter table StatCli add column PercentualeSconto double"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()
            SQL = "UPDATE StatCli SET PercentualeSconto='0,00'"
            cmd = New OleDbCommand(SQL, connessione1)
            cmd.ExecuteScalar()
        Finally
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Creates GiftCard when the count probe fails. Besides the AutoNumber ID, it has a text CODBAR
    ''' and NomeUtilizzatore, a Double Importo, three Date columns, and int columns for
    ''' RiferimentoAnagrafica, ScadenzaSN, Utilizzata and UtilizzataDA.
    ''' </summary>
    Private Sub TabGiftCard()
        Dim connessione1 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()
            Dim SQL = "SELECT count(*) FROM GiftCard"
            Dim cmd As New OleDbCommand(SQL, connessione1)
            Dim dr As OleDbDataReader = cmd.ExecuteReader
            dr.Read()
            Dim trov = dr(0)
            dr.Close()
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        Catch ex As Exception
            If connessione1.State = ConnectionState.Closed Then connessione1.Open()
            ' The DDL is built from three strings, and each piece but the last ends with a comma
            ' because &= adds no separator.
            Dim SQL = "create table GiftCard (ID COUNTER primary key, CODBAR text(255), RiferimentoAnagrafica int,"
            SQL &= "Importo Double,DataEmissione Date,ScadenzaSN int,DataScadenza Date,"
            SQL &= "Utilizzata int,DataUtilizzata Date,UtilizzataDA int,NomeUtilizzatore text(255))"
            Dim cmd As New OleDbCommand(SQL, connessione1)
            Dim adapter As OleDbDataAdapter = cmd.ExecuteScalar()
        Finally
            If connessione1.State = ConnectionState.Open Then connessione1.Close()
        End Try
    End Sub

End Class
