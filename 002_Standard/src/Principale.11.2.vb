' Makes sure the Jet database file named in TextBox5 has the tables and columns that later code
' expects, creating or altering them when they are missing. Each routine opens its own
' OleDbConnection and runs a probe query against a table or column. Any exception from that probe
' is taken to mean the object is missing, so the Catch block reopens the connection, runs the DDL
' and seeds any starting rows. Finally closes the connection on every path. An exception thrown
' inside a Catch block reaches the caller, except in TabAGGxyz, whose empty Catch discards every
' error. Several routines depend on others having run first, because they read or alter tables and
' columns those others create.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "Variabili Globali"
#End Region

#Region "Controllo Struttura Database"


    ''' <summary>
    ''' Creates TabPrivacy the first time it is found missing, and in the same pass rewrites every
    ''' password in Utente by shifting each character code. The existence of TabPrivacy is what
    ''' stops the shift from being applied again on a later call, so the probe and the rewrite must
    ''' stay in the same Catch block.
    ''' </summary>
    Private Sub TabPrivacy()
        Dim cn As OleDbConnection
        ' TextBox5 must already hold the database file path, because every routine here builds its
        ' connection string from it at call time.
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim rs As OleDbDataReader
        Dim cmd As OleDbCommand
        Dim adp As OleDbDataAdapter
        Dim Sql As String
        Dim a As Object

        Try
            If cn.State = ConnectionState.Closed Then cn.Open()
            ' Any failure here sends control to Catch, not only a missing table: an unreadable or
            ' missing file does too, and then the Catch block's own Open throws to the caller. The
            ' count in a is never used.
            Sql = "SELECT count(*) FROM TabPrivacy"
            cmd = New OleDbCommand(Sql, cn)
            rs = cmd.ExecuteReader()
            rs.Read()
            a = rs(0)
            rs.Close()
            If cn.State = ConnectionState.Open Then cn.Close()
        Catch ex As Exception
            ' The Try block may have failed before or after opening the connection, so it is
            ' reopened only when it is closed.
            If cn.State = ConnectionState.Closed Then cn.Open()

            ' The table is created before the passwords are rewritten, so if the rewrite throws
            ' partway, the next call finds TabPrivacy present and does not shift again.
            ' ExecuteScalar is used here, and for every later DDL, UPDATE and INSERT, only to run
            ' the statement; its result is discarded.
            Sql = "create table TabPrivacy (ID int primary key, DPS text)"
            Dim cmd0 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp0 As OleDbDataAdapter = cmd0.ExecuteScalar

            ' This row count sets the number of iterations below, which call Read that many times
            ' instead of testing Read's return value.
            Sql = "SELECT count(*) FROM Utente"
            Dim cmd1 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim rs1 As OleDbDataReader = cmd1.ExecuteReader()
            rs1.Read()
            Dim aa As Object
            aa = rs1(0)
            rs1.Close()
            ' aa is an Object holding the count, so this comparison uses late-bound conversion.
            ' With zero users the rewrite is skipped and only the marker row is inserted.
            If aa > 0 Then

                Dim j, Al As Integer
                Sql = "SELECT ID,password FROM Utente"
                Dim cmd1A As OleDbCommand = New OleDbCommand(Sql, cn)
                Dim rs1A As OleDbDataReader = cmd1A.ExecuteReader()
                For j = 0 To aa - 1
                    rs1A.Read()
                    Dim ss As String
                    Dim FlagE, Z As Integer
                    Dim Pass As String
                    Dim codice As Object
                    ' Al takes the user's ID, which the UPDATE uses to target the same row whose
                    ' password was just read.
                    Al = rs1A(0)
                    Pass = rs1A(1).ToString
                    Dim PassNew As String = ""
                    ' Adds 4 to each character code; a code that would pass 255 first has 255
                    ' subtracted. Examples: 'A' is 65, giving 69, which is 'E'; 253 becomes 253 -
                    ' 255 = -2, then -2 + 4 = 2. An empty password produces an empty PassNew.
                    For Z = 0 To Pass.Length - 1
                        ' codice holds the code as a string; the + and > below still do arithmetic
                        ' because VB converts a numeric string to a number when the other operand
                        ' is numeric.
                        codice = Asc(Pass.Substring(Z, 1)).ToString
                        ss = ""
                        FlagE = 4
                        If codice + FlagE > 255 Then
                            codice = codice - 255
                        End If
                        ss = Chr(codice + FlagE).ToString
                        PassNew = PassNew + ss
                    Next
                    ' OLE DB parameters are positional, so the AddWithValue calls must follow the
                    ' order of the ? marks, password first and then ID; the parameter names play
                    ' no part.
                    Sql = "UPDATE Utente SET [Password]=? WHERE ID = ?"
                    Dim cmd3 As OleDbCommand = New OleDbCommand(Sql, cn)
                    cmd3.Parameters.AddWithValue("@Password", PassNew)
                    cmd3.Parameters.AddWithValue("@ID", Al)
                    Dim adp01 As OleDbDataAdapter = cmd3.ExecuteScalar
                Next
                rs1A.Close()

            End If


            ' Seeds the single marker row, ID 0, with a fixed DPS value.
            Sql = "INSERT INTO TabPrivacy (ID,DPS ) VALUES (0,'20111024')"
            Dim cmd03 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp03 As OleDbDataAdapter = cmd03.ExecuteScalar


            If cn.State = ConnectionState.Open Then cn.Close()
        Finally
            ' Finally closes the connection even when a statement in Catch throws; that exception
            ' still propagates after the close.
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub


    'Creazione Tabella Controllo Numero Versione
    Private Sub TabNumeroV()
        Dim cn As OleDbConnection
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim rs As OleDbDataReader
        Dim cmd As OleDbCommand
        Dim adp As OleDbDataAdapter
        Dim Sql As String
        Dim a As Object

        Try
            If cn.State = ConnectionState.Closed Then cn.Open()
            ' TABNumeroV is created with no seed rows, unlike most of the other tables here, so it
            ' starts empty.
            Sql = "SELECT count(*) FROM TABNumeroV"
            cmd = New OleDbCommand(Sql, cn)
            rs = cmd.ExecuteReader()
            rs.Read()
            a = rs(0)
            rs.Close()
            If cn.State = ConnectionState.Open Then cn.Close()
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then cn.Open()

            Sql = "create table TABNumeroV (ID int primary key, NumeroV int)"
            Dim cmd0 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp0 As OleDbDataAdapter = cmd0.ExecuteScalar


            If cn.State = ConnectionState.Open Then cn.Close()
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub

    'Creazione Tabella Controllo Numero Assistenza
    Private Sub TabNumeroAssistenza()
        Dim cn As OleDbConnection
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim rs As OleDbDataReader
        Dim cmd As OleDbCommand
        Dim adp As OleDbDataAdapter
        Dim Sql As String
        Dim a As Object

        Try
            If cn.State = ConnectionState.Closed Then cn.Open()
            ' Same probe-then-create pattern; a present table leaves its rows untouched.
            Sql = "SELECT count(*) FROM TABNumeroAssistenza"
            cmd = New OleDbCommand(Sql, cn)
            rs = cmd.ExecuteReader()
            rs.Read()
            a = rs(0)
            rs.Close()
            If cn.State = ConnectionState.Open Then cn.Close()
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then cn.Open()

            Sql = "create table TABNumeroAssistenza (ID int primary key, NumeroAssistenza int)"
            Dim cmd0 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp0 As OleDbDataAdapter = cmd0.ExecuteScalar

            ' Seeds one row, ID 0, with the starting NumeroAssistenza value written in the INSERT.
            Sql = "INSERT INTO TABNumeroAssistenza (ID,NumeroAssistenza) VALUES (0,1000000)"
            Dim cmd03 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp03 As OleDbDataAdapter = cmd03.ExecuteScalar
            If cn.State = ConnectionState.Open Then cn.Close()
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub


    Private Sub TabAllarme()
        Dim cn As OleDbConnection
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim rs As OleDbDataReader
        Dim cmd, cmd00, cmd01, cmd02, cmd03, cmd04 As OleDbCommand
        Dim adp, adp00, adp01, adp02, adp03, adp04 As OleDbDataAdapter
        Dim Sql As String
        Dim a As Object
        Dim D, DD, MM, AA As String

        Try
            If cn.State = ConnectionState.Closed Then cn.Open()
            ' Allarme is probed by row count; if it exists, nothing below runs.
            Sql = "SELECT count(*) FROM Allarme"
            cmd = New OleDbCommand(Sql, cn)
            rs = cmd.ExecuteReader()
            rs.Read()
            a = rs(0)
            rs.Close()
            If cn.State = ConnectionState.Open Then cn.Close()
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then cn.Open()

            ' Ora1, Min1 and OK are left out of the INSERTs below, so those rows take the declared
            ' default of 0.
            Sql = "create table Allarme (ID int primary key,Data1 Date ,Ora1 int default 0,Min1 int default 0,Descrizione MEMO, OK int default 0)"
            Dim cmd0 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp0 As OleDbDataAdapter = cmd0.ExecuteScalar

            ' Builds today's date as a zero-padded dd/MM/yyyy string. For example, day 5 becomes
            ' "05" and month 11 stays "11". DD and MM are Strings, so Int converts them back to
            ' numbers for the comparison.
            DD = Date.Today.Day
            If Int(DD) < 10 Then DD = "0" & DD
            MM = Date.Today.Month
            If Int(MM) < 10 Then MM = "0" & MM
            AA = Date.Today.Year
            D = DD + "/" + MM + "/" + AA
            ' Five placeholder rows are inserted, IDs 0 to 4, identical except for ID, all with
            ' today's date and the same description text. The date string is embedded in the SQL
            ' as a quoted literal.
            Sql = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (0,'" & D & "','Nessuna Nota')"
            Dim cmd11 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp11 As OleDbDataAdapter = cmd11.ExecuteScalar
            Sql = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (1,'" & D & "','Nessuna Nota')"
            Dim cmd12 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp12 As OleDbDataAdapter = cmd12.ExecuteScalar
            Sql = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (2,'" & D & "','Nessuna Nota')"
            Dim cmd13 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp13 As OleDbDataAdapter = cmd13.ExecuteScalar
            Sql = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (3,'" & D & "','Nessuna Nota')"
            Dim cmd14 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp14 As OleDbDataAdapter = cmd14.ExecuteScalar
            Sql = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (4,'" & D & "','Nessuna Nota')"
            Dim cmd15 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp15 As OleDbDataAdapter = cmd15.ExecuteScalar

            If cn.State = ConnectionState.Open Then cn.Close()

        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub

#End Region

#Region "xyz"

    ''' <summary>
    ''' Replaces the URL in TABAGG when exactly one row still holds the value that TabAGG seeds. If
    ''' TABAGG is missing or any step fails, the empty Catch discards the error and the method
    ''' returns with no change. For that reason it has an effect only after TabAGG has created the
    ''' table.
    ''' </summary>
    Private Sub TabAGGxyz()
        Dim cn As OleDbConnection
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Try
            Dim rs As OleDbDataReader
            Dim cmd As OleDbCommand
            Dim adp As OleDbDataAdapter
            Dim Sql As String
            Dim a As Integer

            If cn.State = ConnectionState.Closed Then cn.Open()


            ' The literal in this WHERE must match the one TabAGG inserts character for character,
            ' or the count is 0 and the replacement never runs.
            Sql = "SELECT count(*) FROM TABAGG WHERE URL='http://updates.example/software/ottica/AGG/CyraTro.exe'"
            cmd = New OleDbCommand(Sql, cn)
            rs = cmd.ExecuteReader()
            rs.Read()
            a = rs(0)
            rs.Close()


            ' A count of 0, for example after an earlier call already replaced the value, or of
            ' more than 1 leaves the table unchanged. Repeated calls therefore do nothing after
            ' the first.
            If a = 1 Then

                ' The UPDATE has no WHERE clause, so it writes the new URL into every row of
                ' TABAGG, not only the matching one.
                Sql = "UPDATE TABAGG SET URL='http://downloads.example/public/Software/CyraTro/CyraTro.exe'"
                Dim cmd2 As OleDbCommand = New OleDbCommand(Sql, cn)
                Dim adp2 As OleDbDataAdapter = cmd2.ExecuteScalar


            End If


            If cn.State = ConnectionState.Open Then cn.Close()
        Catch ex As Exception

        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try

    End Sub



#End Region

#Region "Creazione Struttura Database"
    'Creazione Tabella TabAGG
    Private Sub TabAGG()
        Dim cn As OleDbConnection
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim rs As OleDbDataReader
        Dim cmd As OleDbCommand
        Dim adp As OleDbDataAdapter
        Dim Sql As String
        Dim a As Object

        Try
            If cn.State = ConnectionState.Closed Then cn.Open()
            ' When TABAGG exists, its rows are left as they are, including a URL already replaced
            ' by TabAGGxyz.
            Sql = "SELECT count(*) FROM TABAGG"
            cmd = New OleDbCommand(Sql, cn)
            rs = cmd.ExecuteReader()
            rs.Read()
            a = rs(0)
            rs.Close()
            If cn.State = ConnectionState.Open Then cn.Close()
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then cn.Open()

            Sql = "create table TABAGG (ID int primary key ,URL MEMO, Nome text(255))"
            Dim cmd0 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp0 As OleDbDataAdapter = cmd0.ExecuteScalar


            ' Seeds row ID 0 with the URL and name that TabAGGxyz's count query later looks for.
            Sql = "INSERT INTO TABAGG (ID,URL ,Nome) VALUES (0,'http://updates.example/software/ottica/AGG/CyraTro.exe','CyraTro')"
            Dim cmd01 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp01 As OleDbDataAdapter = cmd01.ExecuteScalar

            If cn.State = ConnectionState.Open Then cn.Close()
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub

    'Creazione Tabella Rete On Line
    Private Sub TabReteOnLine()
        Dim cn As OleDbConnection
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim rs As OleDbDataReader
        Dim cmd As OleDbCommand
        Dim adp As OleDbDataAdapter
        Dim Sql As String
        Dim a As Object

        Try
            If cn.State = ConnectionState.Closed Then cn.Open()
            ' ReteOnLine is probed by row count; an existing table, even an empty one, is left
            ' alone.
            Sql = "SELECT count(*) FROM ReteOnLine"
            cmd = New OleDbCommand(Sql, cn)
            rs = cmd.ExecuteReader()
            rs.Read()
            a = rs(0)
            rs.Close()
            If cn.State = ConnectionState.Open Then cn.Close()
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then cn.Open()

            Sql = "create table ReteOnLine (ID int primary key ,CODICE int ,Nome text(255), PasswordX text(255), NomeLocale text(255))"
            Dim cmd0 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp0 As OleDbDataAdapter = cmd0.ExecuteScalar


            ' Seeds one row, ID 0, with CODICE 0 and blank text in every text column.
            Sql = "INSERT INTO ReteOnLine (ID,CODICE ,Nome, PasswordX,NomeLocale) VALUES (0,0,'','','')"
            Dim cmd02 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp02 As OleDbDataAdapter = cmd02.ExecuteScalar

            If cn.State = ConnectionState.Open Then cn.Close()
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub

    'Aggiunta colonna NumeroRBis a FattureR
    Private Sub TabFattureR3()
        Dim cn As OleDbConnection
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim rs As OleDbDataReader
        Dim cmd As OleDbCommand
        Dim adp As OleDbDataAdapter
        Dim Sql As String
        Dim a As Object

        Try
            If cn.State = ConnectionState.Closed Then cn.Open()
            ' count(NumeroRBis) fails only when that column, or FattureR itself, is missing. A
            ' present column with all values Null still counts as present.
            Sql = "SELECT count(NumeroRBis) FROM FattureR"
            cmd = New OleDbCommand(Sql, cn)
            rs = cmd.ExecuteReader()
            rs.Read()
            a = rs(0)
            rs.Close()
            If cn.State = ConnectionState.Open Then cn.Close()
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then cn.Open()

            ' The column is added as text even though NumeroR is declared int.
            Sql = "alter table FattureR add column NumeroRBis text(255)"
            Dim cmd0 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp0 As OleDbDataAdapter = cmd0.ExecuteScalar

            ' Copies NumeroR into the new column for every existing row. This needs NumeroR, which
            ' TabFattureR2 adds, to exist already. Otherwise this UPDATE throws to the caller
            ' after NumeroRBis has been added, and the next probe finds the column and skips the
            ' copy.
            Sql = "UPDATE FattureR SET NumeroRBis=NumeroR"
            Dim cmd02 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp02 As OleDbDataAdapter = cmd02.ExecuteScalar

            If cn.State = ConnectionState.Open Then cn.Close()
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub
    'Aggiunta colonna NumeroR a FattureR
    Private Sub TabFattureR2()
        Dim cn As OleDbConnection
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim rs As OleDbDataReader
        Dim cmd As OleDbCommand
        Dim adp As OleDbDataAdapter
        Dim Sql As String
        Dim a As Object

        Try
            If cn.State = ConnectionState.Closed Then cn.Open()
            ' Probes only the NumeroR column; FattureR itself must already exist, as created by
            ' TabFattureR, or the ALTER below throws to the caller.
            Sql = "SELECT count(NumeroR) FROM FattureR"
            cmd = New OleDbCommand(Sql, cn)
            rs = cmd.ExecuteReader()
            rs.Read()
            a = rs(0)
            rs.Close()
            If cn.State = ConnectionState.Open Then cn.Close()
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then cn.Open()

            ' Rows inserted later without a NumeroR value get 0 from the DEFAULT clause.
            Sql = "alter table FattureR add column NumeroR int default 0"
            Dim cmd0 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp0 As OleDbDataAdapter = cmd0.ExecuteScalar


            If cn.State = ConnectionState.Open Then cn.Close()
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub

    'Creazione Tabelle Ricevute Fiscali
    Private Sub TabRicFisc()
        Dim cn As OleDbConnection
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim rs As OleDbDataReader
        Dim cmd As OleDbCommand
        Dim adp As OleDbDataAdapter
        Dim Sql As String
        Dim a As Object

        Try
            If cn.State = ConnectionState.Closed Then cn.Open()
            ' Only RicevuteFiscali is probed. If any of the other three tables already exists, its
            ' CREATE throws, and the tables after it in this block are not created.
            Sql = "SELECT count(*) FROM RicevuteFiscali"
            cmd = New OleDbCommand(Sql, cn)
            rs = cmd.ExecuteReader()
            rs.Read()
            a = rs(0)
            rs.Close()
            If cn.State = ConnectionState.Open Then cn.Close()
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then cn.Open()

            ' ID is a COUNTER, so Jet assigns it on insert and the INSERTs need not supply it.
            Sql = "create table RicevuteFiscali (ID COUNTER primary key ,Numero int, Giorno int,"
            Sql = Sql & " Mese int, Anno int, Pagamento text(255), ST int, SIN int,"
            Sql = Sql & " SIM int, ARTIVA text(50), Numerazione text(50))"
            Dim cmd0 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp0 As OleDbDataAdapter = cmd0.ExecuteScalar


            ' Fattura is the primary key here, so this table allows one row per Fattura value.
            ' ContenutoRicevutaFiscale below may hold many rows per value, and
            ' IntestazioneRicevutaFiscale declares no key at all.
            Sql = "create table ClienteRicevutaFiscale (Fattura int primary key ,RagSociale text(255),Cognome text(255),"
            Sql = Sql & "Nome text(255),Città text(255),Via text(255),N text(255),"
            Sql = Sql & "CAP text(255),Piva text(255),CF text(255),Stato text(255),Provincia text(255),Intestazione text(255))"
            Dim cmd01 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp01 As OleDbDataAdapter = cmd01.ExecuteScalar


            Sql = "create table ContenutoRicevutaFiscale (ID COUNTER primary key ,Fattura int,Descrizione text(255),"
            Sql = Sql & "Un text(255),Quantità int,PrezzoUni Currency,AliquotaIVA double,"
            Sql = Sql & "Sconto Currency,CODICE text(255))"
            Dim cmd02 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp02 As OleDbDataAdapter = cmd02.ExecuteScalar

            Sql = "create table IntestazioneRicevutaFiscale (Fattura int,Nome text(255),"
            Sql = Sql & "Via text(255),N text(255),CAP text(255),Citta text(255),"
            Sql = Sql & "Stato text(255),Piva text(255),CF text(255),Reg text(255),Logo text(255))"
            Dim cmd03 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp03 As OleDbDataAdapter = cmd03.ExecuteScalar

            If cn.State = ConnectionState.Open Then cn.Close()
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub

    Private Sub TabFattureR()
        Dim cn As OleDbConnection
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim rs As OleDbDataReader
        Dim cmd As OleDbCommand
        Dim adp As OleDbDataAdapter
        Dim Sql As String
        Dim a As Object

        Try
            If cn.State = ConnectionState.Closed Then cn.Open()
            ' FattureR and its three companion tables use the same columns as the receipt tables
            ' in TabRicFisc, with different table names. TabFattureR2 and TabFattureR3 later add
            ' NumeroR and NumeroRBis to FattureR only.
            Sql = "SELECT count(*) FROM FattureR"
            cmd = New OleDbCommand(Sql, cn)
            rs = cmd.ExecuteReader()
            rs.Read()
            a = rs(0)
            rs.Close()
            If cn.State = ConnectionState.Open Then cn.Close()
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then cn.Open()

            ' As in TabRicFisc, only the first table is covered by the probe, so a companion table
            ' that already exists makes its CREATE throw to the caller.
            Sql = "create table FattureR (ID COUNTER primary key ,Numero int, Giorno int,"
            Sql = Sql & " Mese int, Anno int, Pagamento text(255), ST int, SIN int,"
            Sql = Sql & " SIM int, ARTIVA text(50), Numerazione text(50))"
            Dim cmd0 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp0 As OleDbDataAdapter = cmd0.ExecuteScalar


            Sql = "create table ClienteFatturaR (Fattura int primary key ,RagSociale text(255),Cognome text(255),"
            Sql = Sql & "Nome text(255),Città text(255),Via text(255),N text(255),"
            Sql = Sql & "CAP text(255),Piva text(255),CF text(255),Stato text(255),Provincia text(255),Intestazione text(255))"
            Dim cmd01 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp01 As OleDbDataAdapter = cmd01.ExecuteScalar


            Sql = "create table ContenutoFatturaR (ID COUNTER primary key ,Fattura int,Descrizione text(255),"
            Sql = Sql & "Un text(255),Quantità int,PrezzoUni Currency,AliquotaIVA double,"
            Sql = Sql & "Sconto Currency,CODICE text(255))"
            Dim cmd02 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp02 As OleDbDataAdapter = cmd02.ExecuteScalar

            Sql = "create table IntestazioneFatturaR (Fattura int,Nome text(255),"
            Sql = Sql & "Via text(255),N text(255),CAP text(255),Citta text(255),"
            Sql = Sql & "Stato text(255),Piva text(255),CF text(255),Reg text(255),Logo text(255))"
            Dim cmd03 As OleDbCommand = New OleDbCommand(Sql, cn)
            Dim adp03 As OleDbDataAdapter = cmd03.ExecuteScalar

            If cn.State = ConnectionState.Open Then cn.Close()
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub

    'Creazione Tabella Ordinazioni modifica per ordine confermato
    Private Sub TabOrdinazioni()
        Dim cn As OleDbConnection
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim rs As OleDbDataReader
        Dim cmd, cmd0 As OleDbCommand
        Dim adp0 As OleDbDataAdapter
        Dim Sql As String
        Dim a As Object

        Try
            If cn.State = ConnectionState.Closed Then cn.Open()
            ' count(Confermato) fails only when the column is missing, so an existing Ordinazioni
            ' without it gets the column added below.
            Sql = "SELECT count(Confermato) FROM Ordinazioni"
            cmd = New OleDbCommand(Sql, cn)
            rs = cmd.ExecuteReader()
            rs.Read()
            a = rs(0)
            rs.Close()
            If cn.State = ConnectionState.Open Then cn.Close()
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then cn.Open()
            ' The DEFAULT clause supplies the Confermato value for rows inserted without one.
            Sql = "alter table Ordinazioni add column Confermato text(255) default NO"
            cmd0 = New OleDbCommand(Sql, cn)
            adp0 = cmd0.ExecuteScalar
            If cn.State = ConnectionState.Open Then cn.Close()

        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub
    'Creazione Tabella Fornitori modifica per NomeMerce
    Private Sub TabFornitori()
        Dim cn As OleDbConnection
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Dim rs As OleDbDataReader
        Dim cmd, cmd0 As OleDbCommand
        Dim adp0 As OleDbDataAdapter
        Dim Sql As String
        Dim a As Object

        Try
            If cn.State = ConnectionState.Closed Then cn.Open()
            ' Probes the NomeMerce column; Fornitori itself must already exist, or the ALTER below
            ' throws to the caller.
            Sql = "SELECT count(NomeMerce) FROM Fornitori"
            cmd = New OleDbCommand(Sql, cn)
            rs = cmd.ExecuteReader()
            rs.Read()
            a = rs(0)
            rs.Close()
            If cn.State = ConnectionState.Open Then cn.Close()
        Catch ex As Exception
            If cn.State = ConnectionState.Closed Then cn.Open()

            Sql = "alter table Fornitori add column NomeMerce text(255)"
            cmd0 = New OleDbCommand(Sql, cn)
            adp0 = cmd0.ExecuteScalar

            ' Fills the new column for every existing row, so NomeMerce starts equal to
            ' RagioneSociale.
            Sql = "UPDATE Fornitori SET NomeMerce=RagioneSociale"
            cmd0 = New OleDbCommand(Sql, cn)
            cmd0.ExecuteScalar()

            If cn.State = ConnectionState.Open Then cn.Close()

        Finally
            ' Closes the connection whether or not the column was added; an error from the ALTER
            ' or the UPDATE still reaches the caller.
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub
#End Region
End Class
