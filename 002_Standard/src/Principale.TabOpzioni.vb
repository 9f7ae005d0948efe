' Brings an Access database, whose file path is read from TextBox5, up to the tables, columns and
' starting rows the form expects, with one routine per table or column. Each routine opens its own
' Jet OLE DB connection and probes with a query. Its Catch branch treats any failure of that probe
' as absence and runs the CREATE, ALTER, INSERT or UPDATE statements that supply what is missing.
' A successful probe changes nothing, so the routines can run on every start without duplicating
' rows. Statements inside a Catch branch are not themselves caught, so a failure there propagates
' to the caller.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Excel
Imports System.Security.Cryptography
Imports System.Data.SqlClient

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "Tabelle"

    ''' <summary>
    ''' Ensures that the TORVALIOOpzioni table exists and holds each named option row. The first Try
    ''' creates the table together with the AvvisoCompleanni and AutoSaveDB rows. Each later Try
    ''' looks up one Descrizione and inserts that row with defaults when it is not found, so
    ''' databases created before an option was introduced still receive it. The table-creation block
    ''' must run first, because every lookup after it assumes the table exists.
    ''' </summary>
    Private Sub TORVALIOOpzioni()
        '*****************apertura connessione al database
        Dim conn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim strsql As String
        Try
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database
            ' A count over the whole table fails only when the table (or the file) cannot be
            ' reached, and that failure sends control to the Catch that builds it. Reading the
            ' count merely proves that the query ran.
            strsql = "SELECT count(*) FROM TORVALIOOpzioni"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim rd As OleDbDataReader = comand.ExecuteReader()
            rd.Read()
            Dim BBB = rd(0) '*****conteggia risultati query

            rd.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch excp As Exception
            ' Any exception type lands here, so a file that cannot be read also leads to a CREATE
            ' attempt, which then throws out of the method.
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            ' ID is a COUNTER (AutoNumber), so the INSERTs below leave it out, and Note1 is MEMO
            ' so it can hold unbounded text. The column order here matches the column list
            ' repeated in every INSERT of this file.
            strsql = "create table TORVALIOOpzioni (ID COUNTER primary key, Descrizione text(255), Stato1 text(255), Stato2 text(255), Stato3 text(255), Valore1 int, Valore2 int, Valore3 Double, Valore4 Double, Data1 Date , Data2 Date , Data3 Date , Note1 MEMO)"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim Data1 As OleDbDataAdapter
            Data1 = comand.ExecuteScalar()

            ' Default row: Stato1 'SI', empty Stato2 and Stato3, 0 in both int columns, the text
            ' '0' for both Double columns, today in all three date columns and a single space in
            ' Note1. Date.Today.Date.ToString uses the current culture's format, so Jet must be
            ' able to read that format back as a date.
            strsql = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('" & "AvvisoCompleanni" & "','" & "SI" & "','" & "" & "','" & "" & "'," & 0 & "," & 0 & ",'" & "0" & "','" & "0" & "','" & Date.Today.Date.ToString & "','" & Date.Today.Date.ToString & "','" & Date.Today.Date.ToString & "','" & " " & "')"
            comand = New OleDbCommand(strsql, conn)
            Dim Data2 As OleDbDataAdapter
            Data2 = comand.ExecuteScalar()

            ' AutoSaveDB keeps its setting in Stato1, starting as 'Giorno'; all other fields
            ' follow the default pattern of the previous row.
            strsql = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('" & "AutoSaveDB" & "','" & "Giorno" & "','" & "" & "','" & "" & "'," & 0 & "," & 0 & ",'" & "0" & "','" & "0" & "','" & Date.Today.Date.ToString & "','" & Date.Today.Date.ToString & "','" & Date.Today.Date.ToString & "','" & " " & "')"
            comand = New OleDbCommand(strsql, conn)
            Dim Data3 As OleDbDataAdapter
            Data3 = comand.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()
        Finally
            ' Runs whether the probe succeeded, the table was built, or an exception escapes the
            ' Catch, so the next block always starts from a closed connection.
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try

        ' From here on, each block handles one option with the same shape: select the row by
        ' Descrizione, read column 0, and fall into the Catch to insert the row with defaults.
        Try
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            ' Descrizione acts as the option's key. Nothing enforces uniqueness, so the probe only
            ' checks that at least one such row exists.
            strsql = "SELECT * FROM TORVALIOOpzioni WHERE Descrizione='" & "AutoCodIntEst" & "'"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim rd As OleDbDataReader = comand.ExecuteReader()
            ' When no row matches, Read returns False and the column access on the next line
            ' throws. That exception is the signal that the option row is missing.
            rd.Read()
            Dim BBB = rd(0) '*****conteggia risultati query

            rd.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch excp As Exception
            ' The failed probe leaves its reader open on this connection. Closing the connection
            ' first releases the reader before the INSERT reuses the same object, which is why
            ' this Catch closes before it reopens.
            If conn.State = ConnectionState.Open Then conn.Close()
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            ' AutoCodIntEst starts enabled, with Stato1 'SI' and every other column at the common
            ' defaults.
            strsql = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('" & "AutoCodIntEst" & "','" & "SI" & "','" & "" & "','" & "" & "'," & 0 & "," & 0 & ",'" & "0" & "','" & "0" & "','" & Date.Today.Date.ToString & "','" & Date.Today.Date.ToString & "','" & Date.Today.Date.ToString & "','" & " " & "')"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim Dataset1 As OleDbDataAdapter
            Dataset1 = comand.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()
        End Try

        Try
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            ' PrecedenzaListini is probed and defaulted exactly like AutoCodIntEst, starting with
            ' Stato1 'SI'.
            strsql = "SELECT * FROM TORVALIOOpzioni WHERE Descrizione='" & "PrecedenzaListini" & "'"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim rd As OleDbDataReader = comand.ExecuteReader()
            rd.Read()
            Dim BBB = rd(0) '*****conteggia risultati query

            rd.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch excp As Exception
            If conn.State = ConnectionState.Open Then conn.Close()
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            strsql = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('" & "PrecedenzaListini" & "','" & "SI" & "','" & "" & "','" & "" & "'," & 0 & "," & 0 & ",'" & "0" & "','" & "0" & "','" & Date.Today.Date.ToString & "','" & Date.Today.Date.ToString & "','" & Date.Today.Date.ToString & "','" & " " & "')"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim Dataset1 As OleDbDataAdapter
            Dataset1 = comand.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()
        End Try

        Try
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            ' MarchioCE follows the same probe-and-insert pattern and also starts at 'SI'.
            strsql = "SELECT * FROM TORVALIOOpzioni WHERE Descrizione='" & "MarchioCE" & "'"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim rd As OleDbDataReader = comand.ExecuteReader()
            rd.Read()
            Dim BBB = rd(0) '*****conteggia risultati query

            rd.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch excp As Exception
            If conn.State = ConnectionState.Open Then conn.Close()
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            strsql = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('" & "MarchioCE" & "','" & "SI" & "','" & "" & "','" & "" & "'," & 0 & "," & 0 & ",'" & "0" & "','" & "0" & "','" & Date.Today.Date.ToString & "','" & Date.Today.Date.ToString & "','" & Date.Today.Date.ToString & "','" & " " & "')"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim Dataset1 As OleDbDataAdapter
            Dataset1 = comand.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()
        End Try

        Try
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            ' Audio uses the same pattern, with Stato1 'SI' as its initial value.
            strsql = "SELECT * FROM TORVALIOOpzioni WHERE Descrizione='" & "Audio" & "'"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim rd As OleDbDataReader = comand.ExecuteReader()
            rd.Read()
            Dim BBB = rd(0) '*****conteggia risultati query

            rd.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch excp As Exception
            If conn.State = ConnectionState.Open Then conn.Close()
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            strsql = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('" & "Audio" & "','" & "SI" & "','" & "" & "','" & "" & "'," & 0 & "," & 0 & ",'" & "0" & "','" & "0" & "','" & Date.Today.Date.ToString & "','" & Date.Today.Date.ToString & "','" & Date.Today.Date.ToString & "','" & " " & "')"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim Dataset1 As OleDbDataAdapter
            Dataset1 = comand.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()
        End Try


        Try
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            strsql = "SELECT * FROM TORVALIOOpzioni WHERE Descrizione='" & "Magazzino Principale" & "'"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim rd As OleDbDataReader = comand.ExecuteReader()
            rd.Read()
            Dim BBB = rd(0) '*****conteggia risultati query

            rd.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch excp As Exception
            If conn.State = ConnectionState.Open Then conn.Close()
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            ' Unlike the other options, this row leaves Stato1 empty and carries its initial
            ' setting in Valore1, set to 1.
            strsql = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('" & "Magazzino Principale" & "','" & "" & "','" & "" & "','" & "" & "'," & 1 & "," & 0 & ",'" & "0" & "','" & "0" & "','" & Date.Today.Date.ToString & "','" & Date.Today.Date.ToString & "','" & Date.Today.Date.ToString & "','" & " " & "')"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim Dataset1 As OleDbDataAdapter
            Dataset1 = comand.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()
        End Try


        Try
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            strsql = "SELECT * FROM TORVALIOOpzioni WHERE Descrizione='" & "Password Singolo Account" & "'"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim rd As OleDbDataReader = comand.ExecuteReader()
            rd.Read()
            Dim BBB = rd(0) '*****conteggia risultati query

            rd.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch excp As Exception
            If conn.State = ConnectionState.Open Then conn.Close()
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            ' Password Singolo Account starts disabled, with Stato1 'NO'.
            strsql = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('" & "Password Singolo Account" & "','" & "NO" & "','" & "" & "','" & "" & "'," & 0 & "," & 0 & ",'" & "0" & "','" & "0" & "','" & Date.Today.Date.ToString & "','" & Date.Today.Date.ToString & "','" & Date.Today.Date.ToString & "','" & " " & "')"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim Dataset1 As OleDbDataAdapter
            Dataset1 = comand.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()
        End Try


        Try
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            strsql = "SELECT * FROM TORVALIOOpzioni WHERE Descrizione='" & "MenuOculista" & "'"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim rd As OleDbDataReader = comand.ExecuteReader()
            rd.Read()
            Dim BBB = rd(0) '*****conteggia risultati query

            rd.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch excp As Exception
            If conn.State = ConnectionState.Open Then conn.Close()
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            ' MenuOculista keeps a text choice in Stato1, initialised to 'Ottica'.
            strsql = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('" & "MenuOculista" & "','" & "Ottica" & "','" & "" & "','" & "" & "'," & 0 & "," & 0 & ",'" & "0" & "','" & "0" & "','" & Date.Today.Date.ToString & "','" & Date.Today.Date.ToString & "','" & Date.Today.Date.ToString & "','" & " " & "')"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim Dataset1 As OleDbDataAdapter
            Dataset1 = comand.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Ensures that Table19 has a Clan column. Naming Clan inside count() makes the probe fail only
    ''' when that column is absent. When the column has to be added, it is filled from Note1, so
    ''' every existing row starts with the same text in both columns.
    ''' </summary>
    Private Sub Tab19Client()
        Dim conn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim strsql As String
        '*****************apertura connessione al database

        '************************************verifichiamo se il db ha già il campo Clan di tipo memo

        Try
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            strsql = "SELECT count(Clan) FROM Table19"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim rd As OleDbDataReader = comand.ExecuteReader()
            rd.Read()
            Dim BBB = rd(0) '*****conteggia risultati query

            rd.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch excp As Exception
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            ' The memo type lets Clan hold text longer than 255 characters.
            strsql = "alter table Table19 add column Clan memo"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim Data2 As OleDbDataAdapter
            Data2 = comand.ExecuteScalar()

            ' This copy runs only right after the column is created, so Clan values edited later
            ' are never overwritten by subsequent calls.
            strsql = "UPDATE Table19 SET Clan=Note1"
            comand = New OleDbCommand(strsql, conn)
            Dim DataB As OleDbDataAdapter
            DataB = comand.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Creates Table03RF, with an AutoNumber ID and no starting rows, the first time the count
    ''' probe fails. Once the table exists, later calls only run the probe.
    ''' </summary>
    Private Sub TabTab03RF()
        Dim conn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim strsql As String
        '*****************apertura connessione al database

        '************************************verifichiamo se il db ha la tabella Table03RF
        Try
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            strsql = "SELECT count(*) FROM Table03RF"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim rd As OleDbDataReader = comand.ExecuteReader()
            rd.Read()
            Dim BBB = rd(0) '*****conteggia risultati query

            rd.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch excp As Exception
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            strsql = "create table Table03RF (ID Counter primary key, CODICE text(255), CampoA1 text(255), Note1 text(255),Mod1 int)"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim dataset1 As OleDbDataAdapter
            dataset1 = comand.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' While TabPrivacy is absent, rewrites every password in Utente by shifting each character,
    ''' and only afterwards creates and seeds TabPrivacy. Because the rewrite happens only in this
    ''' branch and the table is created right after it, the presence of TabPrivacy marks a database
    ''' whose passwords have already been shifted, and later calls leave them alone.
    ''' </summary>
    Private Sub TabPrivacy()
        Dim conn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim strsql As String
        '****************************************************************
        '*****************apertura connessione al database

        '************************************verifichiamo se il db ha la tabella TabPrivacy
        Try
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            strsql = "SELECT count(*) FROM TabPrivacy"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim rd As OleDbDataReader = comand.ExecuteReader()
            rd.Read()
            Dim BBB = rd(0) '*****conteggia risultati query

            rd.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch excp As Exception


            Dim comand As OleDbCommand
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            ' Utente must already exist. If it does not, this query throws out of the Catch, and
            ' neither the rewrite nor the creation of TabPrivacy takes place.
            strsql = "SELECT count(*) FROM Utente"
            comand = New OleDbCommand(strsql, conn)
            Dim rd As OleDbDataReader = comand.ExecuteReader()
            rd.Read()
            Dim CCC As Object = rd(0)
            '*****conteggia risultati query

            rd.Close()

            ' CCC is an Object holding the count, so this comparison uses late binding. With zero
            ' users, the rewrite is skipped and only the table is created.
            If CCC > 0 Then
                strsql = "SELECT ID,password FROM Utente"
                comand = New OleDbCommand(strsql, conn)
                rd = comand.ExecuteReader

                'Facciamo scorrere quindi tutti gli utenti salvati nel database
                Dim Contatore As Integer = 0

                Dim FFF, OOO, CaCr As String, AAA, NumeroControllo As Integer
                Dim GGG As Object
                Dim zzz As Integer

                ' Issues exactly CCC Read calls, one per user, so the loop assumes the number of
                ' rows has not changed since the count was taken.
                For Item As Integer = Contatore To CCC - 1
                    rd.Read()
                    AAA = rd.Item(0)
                    OOO = rd.Item(1).ToString
                    FFF = ""
                    ' For each character: take its ANSI code, add 4, and wrap codes that would
                    ' pass 255. For example, 'a' (97) becomes 101, which is 'e'.
                    For zzz = 0 To OOO.Length - 1
                        ' GGG holds the code as a string, and the late-bound additions below turn
                        ' it back into a number before adding.
                        GGG = Asc(OOO.Substring(zzz, 1)).ToString
                        CaCr = ""
                        NumeroControllo = 4

                        ' Wrapping subtracts 255, not 256. So 252 gives 252 + 4 = 256 > 255,
                        ' becomes -3 and maps to 1; 255 maps to 4; and 251 maps to 255 without
                        ' wrapping.
                        If (GGG + NumeroControllo > 255) Then
                            GGG = GGG - 255
                        End If
                        CaCr = Chr(GGG + NumeroControllo).ToString
                        FFF = FFF + CaCr

                    Next zzz

                    ' Single quotes produced by the shift are doubled so they stay inside the
                    ' string literal. Each row is updated by the ID read together with its
                    ' password.
                    strsql = "UPDATE Utente SET [Password]='" & FFF.Replace("'", "''") & "' WHERE ID = " & AAA
                    comand = New OleDbCommand(strsql, conn)
                    Dim DataUtente As OleDbDataAdapter
                    DataUtente = comand.ExecuteScalar()

                Next Item

                rd.Close()
            End If


            ' ID is a plain int key, so the seed row below supplies it explicitly. The table is
            ' created only after every password has been rewritten.
            strsql = "create table TabPrivacy (ID int primary key, DPS text)"
            comand = New OleDbCommand(strsql, conn)
            Dim dataset1 As OleDbDataAdapter
            dataset1 = comand.ExecuteScalar()

            ' Seeds the single row ID 0 with the fixed DPS string shown.
            strsql = "INSERT INTO TabPrivacy (ID,DPS ) VALUES (" & 0 & ",'" & "20111024" & "')"
            comand = New OleDbCommand(strsql, conn)
            Dim Dataset2 As OleDbDataAdapter
            Dataset2 = comand.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Creates TABNumeroV (ID, NumeroV) the first time the probe fails. No row is inserted, so the
    ''' table starts empty, and an existing table is never altered.
    ''' </summary>
    Private Sub TabNumeroV()
        Dim conn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim strsql As String
        '********************************************************************************************
        '*****************apertura connessione al database

        '************************************verifichiamo se il db ha la tabella TabNumeroV
        Try
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            strsql = "SELECT count(*) FROM TABNumeroV"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim rd As OleDbDataReader = comand.ExecuteReader()
            rd.Read()
            Dim CCC = rd(0) '*****conteggia risultati query

            rd.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch excp As Exception
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            ' ID is a plain int primary key rather than an AutoNumber, so every row inserted later
            ' must supply its own ID.
            strsql = "create table TABNumeroV (ID int primary key, NumeroV int)"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim dataset1 As OleDbDataAdapter
            dataset1 = comand.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Creates TABNumeroAssistenza and seeds it with one row, ID 0 holding NumeroAssistenza
    ''' 1000000, the first time the probe fails. An existing table is left untouched, whatever it
    ''' contains.
    ''' </summary>
    Private Sub TabNumeroAssistenza()

        Dim conn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim strsql As String
        '********************************************************************************************
        '*****************apertura connessione al database

        '************************************verifichiamo se il db ha la tabella TabNumeroAssistenza
        Try
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            strsql = "SELECT count(*) FROM TABNumeroAssistenza"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim rd As OleDbDataReader = comand.ExecuteReader()
            rd.Read()
            Dim CCC = rd(0) '*****conteggia risultati query

            rd.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch excp As Exception
            If conn.State = ConnectionState.Closed Then conn.Open() '****solo se è chiusa apro connessione al database

            strsql = "create table TABNumeroAssistenza (ID int primary key, NumeroAssistenza int)"
            Dim comand As OleDbCommand = New OleDbCommand(strsql, conn)
            Dim dataset1 As OleDbDataAdapter
            dataset1 = comand.ExecuteScalar()

            ' The statement is built in two pieces, but the result is a single INSERT of ID 0 with
            ' the value 1000000.
            strsql = "INSERT INTO TABNumeroAssistenza (ID,NumeroAssistenza) VALUES (0,"
            strsql = strsql & "1000000)"
            comand = New OleDbCommand(strsql, conn)
            Dim Dataset2 As OleDbDataAdapter
            Dataset2 = comand.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub

#End Region

End Class
