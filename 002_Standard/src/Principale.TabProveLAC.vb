' Brings an existing Jet database, whose file path is read from TextBox5 on the form, up to the
' schema the rest of the form expects. Each routine opens its own OleDbConnection and runs a cheap
' probe query against one table or column. Any exception from that probe is taken to mean the
' object is missing, so the Catch block creates the tables or adds the columns and fills existing
' rows with a default. The routines share no state beyond the TextBox5 text, so they can run in
' any order relative to each other. Calling one again does nothing once the probed object exists,
' because the probe then succeeds and the Catch is skipped.
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography
Imports System.Security
Imports System.Drawing.Drawing2D
Imports System.Drawing.Image
Imports System.Web
Imports System.Web.HttpUtility
Imports System.Data.OleDb
Imports IMAPI_CDBurner
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop
Imports System.ServiceModel

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "Controlli per Versione 2012"

    ''' <summary>
    ''' Ensures the six tables ProvaLAC1 to ProvaLAC6 exist and carry a Pagina column. Both checks
    ''' look only at ProvaLAC1; if it answers, the other five are assumed to be in the same state.
    ''' On a fresh database the first block creates all six tables without Pagina. The second
    ''' block's probe then fails and adds Pagina to each, which is why the two blocks must stay in
    ''' this order.
    ''' </summary>
    Private Sub TabProveLAC()

        ' The Jet provider gets the raw TextBox5 text as its file path. With an empty or wrong
        ' path, Open throws and the Open inside Catch throws again, so the exception leaves the
        ' routine once Finally has run.
        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data " & _
                                    "Source=" & TextBox5.Text &
                                    ";Persist Security Info=False")
        ' Str is reused for each SQL statement in turn.
        Dim Str, Tempo As String
        'VERIFICHIAMO LA TABELLA ProvaLAC1
        Try
            ' The state test stops Open from being called on an already open connection, which
            ' would raise InvalidOperationException.
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' On a missing table Jet raises an error, and that error is the signal the Catch
            ' relies on. On an existing table count(*) returns one row even when the table is
            ' empty, so Read always finds a row.
            Str = "SELECT count(*) FROM ProvaLAC1"
            Dim Comando As New OleDbCommand(Str, Connessione)
            Dim Lettore As OleDbDataReader = Comando.ExecuteReader()
            Lettore.Read()
            ' Getting here without an exception is what marks ProvaLAC1 as present; the count
            ' value itself decides nothing.
            Dim Als As Object = Lettore(0)
            ' The reader is closed first because an open reader keeps the connection busy.
            Lettore.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            ' If the probe failed after Open succeeded, the connection is still open here, so it
            ' is reused rather than opened twice.
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' All six tables share one layout: an auto-numbered ID key, a Cliente integer, a Prova
            ' date, nine text(255) fields ending in D, the same nine ending in S, and a NoteN
            ' memo. Pagina is not part of this layout; the second block adds it.
            Str = "create table ProvaLAC1 (ID Counter primary key,Cliente int,Prova date,ProduttoreD text(255),ModelloD text(255),SperaD text(255),CilindroD text(255),AsseD text(255),RBaseD text(255),DiametroD text(255),MaterialeD text(255),ADDizionaleD text(255),ProduttoreS text(255),ModelloS text(255),SperaS text(255),CilindroS text(255),AsseS text(255),RBaseS text(255),DiametroS text(255),MaterialeS text(255),ADDizionaleS text(255),NoteN MEMO)"
            Dim ComandoT1 As New OleDbCommand(Str, Connessione)
            ' ExecuteScalar on a CREATE TABLE returns no value, so the variable is left as
            ' Nothing; only the side effect of creating the table counts.
            Dim Table1 As OleDbDataAdapter = ComandoT1.ExecuteScalar
            ' If ProvaLAC1 was missing but ProvaLAC2 already exists, this CREATE throws. The
            ' remaining tables are then not created, and the exception leaves the routine after
            ' Finally closes the connection.
            Str = "create table ProvaLAC2 (ID Counter primary key,Cliente int,Prova date,ProduttoreD text(255),ModelloD text(255),SperaD text(255),CilindroD text(255),AsseD text(255),RBaseD text(255),DiametroD text(255),MaterialeD text(255),ADDizionaleD text(255),ProduttoreS text(255),ModelloS text(255),SperaS text(255),CilindroS text(255),AsseS text(255),RBaseS text(255),DiametroS text(255),MaterialeS text(255),ADDizionaleS text(255),NoteN MEMO)"
            Dim ComandoT2 As New OleDbCommand(Str, Connessione)
            Dim Table2 As OleDbDataAdapter = ComandoT2.ExecuteScalar
            Str = "create table ProvaLAC3 (ID Counter primary key,Cliente int,Prova date,ProduttoreD text(255),ModelloD text(255),SperaD text(255),CilindroD text(255),AsseD text(255),RBaseD text(255),DiametroD text(255),MaterialeD text(255),ADDizionaleD text(255),ProduttoreS text(255),ModelloS text(255),SperaS text(255),CilindroS text(255),AsseS text(255),RBaseS text(255),DiametroS text(255),MaterialeS text(255),ADDizionaleS text(255),NoteN MEMO)"
            Dim ComandoT3 As New OleDbCommand(Str, Connessione)
            Dim Table3 As OleDbDataAdapter = ComandoT3.ExecuteScalar
            Str = "create table ProvaLAC4 (ID Counter primary key,Cliente int,Prova date,ProduttoreD text(255),ModelloD text(255),SperaD text(255),CilindroD text(255),AsseD text(255),RBaseD text(255),DiametroD text(255),MaterialeD text(255),ADDizionaleD text(255),ProduttoreS text(255),ModelloS text(255),SperaS text(255),CilindroS text(255),AsseS text(255),RBaseS text(255),DiametroS text(255),MaterialeS text(255),ADDizionaleS text(255),NoteN MEMO)"
            Dim ComandoT4 As New OleDbCommand(Str, Connessione)
            Dim Table4 As OleDbDataAdapter = ComandoT4.ExecuteScalar
            Str = "create table ProvaLAC5 (ID Counter primary key,Cliente int,Prova date,ProduttoreD text(255),ModelloD text(255),SperaD text(255),CilindroD text(255),AsseD text(255),RBaseD text(255),DiametroD text(255),MaterialeD text(255),ADDizionaleD text(255),ProduttoreS text(255),ModelloS text(255),SperaS text(255),CilindroS text(255),AsseS text(255),RBaseS text(255),DiametroS text(255),MaterialeS text(255),ADDizionaleS text(255),NoteN MEMO)"
            Dim ComandoT5 As New OleDbCommand(Str, Connessione)
            Dim Table5 As OleDbDataAdapter = ComandoT5.ExecuteScalar
            Str = "create table ProvaLAC6 (ID Counter primary key,Cliente int,Prova date,ProduttoreD text(255),ModelloD text(255),SperaD text(255),CilindroD text(255),AsseD text(255),RBaseD text(255),DiametroD text(255),MaterialeD text(255),ADDizionaleD text(255),ProduttoreS text(255),ModelloS text(255),SperaS text(255),CilindroS text(255),AsseS text(255),RBaseS text(255),DiametroS text(255),MaterialeS text(255),ADDizionaleS text(255),NoteN MEMO)"
            Dim ComandoT6 As New OleDbCommand(Str, Connessione)
            Dim Table6 As OleDbDataAdapter = ComandoT6.ExecuteScalar
            ' Both this close and the one in Finally test the state first, so whichever path runs,
            ' the connection is closed once and the second call does nothing.
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Finally
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try

        'VERIFICHIAMO IL CAMPO Pagina
        Try
            ' The connection was closed at the end of the first block, so it is opened again for
            ' the column check.
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' Jet cannot resolve Pagina when the column is absent, so the query fails and control
            ' moves to the Catch that adds it.
            Str = "SELECT count(Pagina) FROM ProvaLAC1"
            Dim Comando As New OleDbCommand(Str, Connessione)
            Dim Lettore As OleDbDataReader = Comando.ExecuteReader()
            Lettore.Read()
            Dim Als As Object = Lettore(0)
            Lettore.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' ALTER leaves existing rows with Null in the new column. The UPDATE that follows sets
            ' every row to 1; on freshly created, empty tables it touches no rows.
            Str = "alter table ProvaLAC1 add column Pagina int"
            Dim ComandoA7 As New OleDbCommand(Str, Connessione)
            Dim tabellaA7 As OleDbDataAdapter = ComandoA7.ExecuteScalar
            Str = "UPDATE ProvaLAC1 SET Pagina=1"
            Dim ComandoU7 As New OleDbCommand(Str, Connessione)
            ComandoU7.ExecuteScalar()
            ' Each table gets its ALTER and UPDATE pair before the next table is handled. A
            ' failure part-way therefore leaves the earlier tables already changed and the later
            ' ones untouched.
            Str = "alter table ProvaLAC2 add column Pagina int"
            Dim ComandoA8 As New OleDbCommand(Str, Connessione)
            Dim tabellaA8 As OleDbDataAdapter = ComandoA8.ExecuteScalar
            Str = "UPDATE ProvaLAC2 SET Pagina=1"
            Dim ComandoU8 As New OleDbCommand(Str, Connessione)
            ComandoU8.ExecuteScalar()

            ' Same ALTER and UPDATE pair for ProvaLAC3.
            Str = "alter table ProvaLAC3 add column Pagina int"
            Dim ComandoA9 As New OleDbCommand(Str, Connessione)
            Dim tabellaA9 As OleDbDataAdapter = ComandoA9.ExecuteScalar
            Str = "UPDATE ProvaLAC3 SET Pagina=1"
            Dim ComandoU9 As New OleDbCommand(Str, Connessione)
            ComandoU9.ExecuteScalar()


            ' Same ALTER and UPDATE pair for ProvaLAC4.
            Str = "alter table ProvaLAC4 add column Pagina int"
            Dim ComandoA10 As New OleDbCommand(Str, Connessione)
            Dim tabellaA10 As OleDbDataAdapter = ComandoA10.ExecuteScalar
            Str = "UPDATE ProvaLAC4 SET Pagina=1"
            Dim ComandoU10 As New OleDbCommand(Str, Connessione)
            ComandoU10.ExecuteScalar()
            ' Same ALTER and UPDATE pair for ProvaLAC5.
            Str = "alter table ProvaLAC5 add column Pagina int"
            Dim ComandoA11 As New OleDbCommand(Str, Connessione)
            Dim tabellaA11 As OleDbDataAdapter = ComandoA11.ExecuteScalar
            Str = "UPDATE ProvaLAC5 SET Pagina=1"
            Dim ComandoU11 As New OleDbCommand(Str, Connessione)
            ComandoU11.ExecuteScalar()

            ' ProvaLAC6 is handled last. Only after this point does every table have Pagina, and
            ' the next run's probe on ProvaLAC1 then passes.
            Str = "alter table ProvaLAC6 add column Pagina int"
            Dim ComandoA12 As New OleDbCommand(Str, Connessione)
            Dim tabellaA12 As OleDbDataAdapter = ComandoA12.ExecuteScalar
            Str = "UPDATE ProvaLAC6 SET Pagina=1"
            Dim ComandoU12 As New OleDbCommand(Str, Connessione)
            ComandoU12.ExecuteScalar()

            ' Closing here plus the guarded close in Finally leaves the connection closed whether
            ' the column was added or an ALTER threw.
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Finally
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Adds five text columns to the DettaglioMontatura table: DAL, AngPanto, AvvolgMontatura,
    ''' AltMontaggioD and AltMontaggioS. Only DAL is probed, so the five are handled as a unit. If
    ''' DAL exists, none of the others is checked; if it is missing, all five are added in order.
    ''' The table itself is never created here, so it must already exist, or the first ALTER throws
    ''' out of the routine.
    ''' </summary>
    Private Sub TabDettaglioMontatura()

        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data " & _
                                    "Source=" & TextBox5.Text &
                                    ";Persist Security Info=False")
        Dim Str, Tempo As String
        'VERIFICHIAMO IL CAMPO DAL
        Try
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' A missing DAL column makes this query fail, and that failure is what triggers the
            ' five additions below.
            Str = "SELECT count(DAL) FROM DettaglioMontatura"
            Dim Comando As New OleDbCommand(Str, Connessione)
            Dim Lettore As OleDbDataReader = Comando.ExecuteReader()
            Lettore.Read()
            Dim Als As Object = Lettore(0)
            Lettore.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' If DAL is absent but a later column such as AngPanto is already there, that later
            ' ALTER throws. DAL stays added, and the rest are skipped.
            Str = "alter table DettaglioMontatura add column DAL text(255)"
            Dim ComandoA1 As New OleDbCommand(Str, Connessione)
            Dim tabellaA1 As OleDbDataAdapter = ComandoA1.ExecuteScalar
            ' New text columns are filled with an empty string instead of being left Null, so
            ' existing rows read back as '' in these fields.
            Str = "UPDATE DettaglioMontatura SET DAL=''"
            Dim ComandoU1 As New OleDbCommand(Str, Connessione)
            ComandoU1.ExecuteScalar()

            ' Same add-then-fill pair for AngPanto.
            Str = "alter table DettaglioMontatura add column AngPanto text(255)"
            Dim ComandoA2 As New OleDbCommand(Str, Connessione)
            Dim tabellaA2 As OleDbDataAdapter = ComandoA2.ExecuteScalar
            Str = "UPDATE DettaglioMontatura SET AngPanto=''"
            Dim ComandoU2 As New OleDbCommand(Str, Connessione)
            ComandoU2.ExecuteScalar()

            ' Same add-then-fill pair for AvvolgMontatura.
            Str = "alter table DettaglioMontatura add column AvvolgMontatura text(255)"
            Dim ComandoA3 As New OleDbCommand(Str, Connessione)
            Dim tabellaA3 As OleDbDataAdapter = ComandoA3.ExecuteScalar
            Str = "UPDATE DettaglioMontatura SET AvvolgMontatura=''"
            Dim ComandoU3 As New OleDbCommand(Str, Connessione)
            ComandoU3.ExecuteScalar()

            ' The montaggio columns come as a D and S pair, matching the D and S naming used in
            ' the ProvaLAC tables.
            Str = "alter table DettaglioMontatura add column AltMontaggioD text(255)"
            Dim ComandoA4 As New OleDbCommand(Str, Connessione)
            Dim tabellaA4 As OleDbDataAdapter = ComandoA4.ExecuteScalar
            Str = "UPDATE DettaglioMontatura SET AltMontaggioD=''"
            Dim ComandoU4 As New OleDbCommand(Str, Connessione)
            ComandoU4.ExecuteScalar()

            ' AltMontaggioS is the last column added. Once it is in place, the next run's DAL
            ' probe passes and nothing here runs again.
            Str = "alter table DettaglioMontatura add column AltMontaggioS text(255)"
            Dim ComandoA5 As New OleDbCommand(Str, Connessione)
            Dim tabellaA5 As OleDbDataAdapter = ComandoA5.ExecuteScalar
            Str = "UPDATE DettaglioMontatura SET AltMontaggioS=''"
            Dim ComandoU5 As New OleDbCommand(Str, Connessione)
            ComandoU5.ExecuteScalar()

            ' The guarded close here and in Finally leave the connection closed on every path.
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Finally
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Adds the ADDizionaleD and ADDizionaleS text columns to the existing LentineScheda table.
    ''' Only the D column is probed; the S column is added in the same pass and is assumed present
    ''' whenever D is.
    ''' </summary>
    Private Sub TabLAC()

        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data " & _
                                    "Source=" & TextBox5.Text &
                                    ";Persist Security Info=False")
        Dim Str, Tempo As String
        'VERIFICHIAMO IL CAMPO ADDizionaleD
        Try
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' The probe fails when ADDizionaleD is absent, which sends control to the Catch that
            ' adds both columns.
            Str = "SELECT count(ADDizionaleD) FROM LentineScheda"
            Dim Comando As New OleDbCommand(Str, Connessione)
            Dim Lettore As OleDbDataReader = Comando.ExecuteReader()
            Lettore.Read()
            Dim Als As Object = Lettore(0)
            Lettore.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' Each column is filled with '' right after it is added, so old LentineScheda rows
            ' hold an empty string rather than Null.
            Str = "alter table LentineScheda add column ADDizionaleD text(255)"
            Dim ComandoA7 As New OleDbCommand(Str, Connessione)
            Dim tabellaA7 As OleDbDataAdapter = ComandoA7.ExecuteScalar
            Str = "UPDATE LentineScheda SET ADDizionaleD=''"
            Dim ComandoU7 As New OleDbCommand(Str, Connessione)
            ComandoU7.ExecuteScalar()
            ' The S column follows the D column. If the S column already exists, this ALTER throws
            ' after D has been added, and the exception leaves the routine.
            Str = "alter table LentineScheda add column ADDizionaleS text(255)"
            Dim ComandoA8 As New OleDbCommand(Str, Connessione)
            Dim tabellaA8 As OleDbDataAdapter = ComandoA8.ExecuteScalar
            Str = "UPDATE LentineScheda SET ADDizionaleS=''"
            Dim ComandoU8 As New OleDbCommand(Str, Connessione)
            ComandoU8.ExecuteScalar()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Finally
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Adds an integer OcchioDominante column to the Visite table and sets every existing row to 0.
    ''' Old visits then read 0 rather than Null. The table must already exist.
    ''' </summary>
    Private Sub TabVisiteOcchioDominante()

        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data " & _
                                    "Source=" & TextBox5.Text &
                                    ";Persist Security Info=False")
        Dim Str, Tempo As String
        'VERIFICHIAMO IL CAMPO OcchioDominante
        Try
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' A missing OcchioDominante column makes this count fail and leads to the Catch that
            ' adds it.
            Str = "SELECT count(OcchioDominante) FROM Visite"
            Dim Comando As New OleDbCommand(Str, Connessione)
            Dim Lettore As OleDbDataReader = Comando.ExecuteReader()
            Lettore.Read()
            Dim Als As Object = Lettore(0)
            Lettore.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            Str = "alter table Visite add column OcchioDominante int"
            Dim ComandoA1 As New OleDbCommand(Str, Connessione)
            Dim tabellaA1 As OleDbDataAdapter = ComandoA1.ExecuteScalar
            ' Zero is written into every existing row. Rows added later get whatever value the
            ' inserting code supplies.
            Str = "UPDATE Visite SET OcchioDominante=0"
            Dim ComandoU1 As New OleDbCommand(Str, Connessione)
            ComandoU1.ExecuteScalar()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Finally
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Creates a pair of tables, MicrelecMi310Temp and StoricoTempMicrelecMi310, when the Temp
    ''' table is missing. Only the Temp table is probed. If StoricoTempMicrelecMi310 already exists
    ''' while the Temp table does not, the second CREATE throws out of the routine. The four
    ''' routines after this one repeat the pattern with the same two layouts under other names.
    ''' </summary>
    Private Sub TABMicrelecMi310()

        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data " & _
                                   "Source=" & TextBox5.Text &
                                   ";Persist Security Info=False")
        ' Str is declared Object here; the string it holds is converted when passed to the
        ' OleDbCommand constructor.
        Dim Str As Object
        Dim Tempo As String
        Dim Cnn As OleDbConnection
        Dim Cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim Als As Object
        ' Cnn is a second reference to the same connection object, not a new connection, so
        ' opening or closing Connessione also affects the command built on Cnn.
        Cnn = Connessione
        'VERIFICHIAMO LA TABELLA MicrelecMi310Temp
        Try
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' A missing table makes this query raise, which sends control to the Catch that
            ' creates both tables.
            Str = "SELECT count(ID) FROM MicrelecMi310Temp"
            Cmd = New OleDbCommand(Str, Cnn)
            dr = Cmd.ExecuteReader
            dr.Read()
            Als = dr(0)
            dr.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' The Temp layout has an auto-numbered ID, Dispositivo text, Prezzo as double,
            ' CodiceFiscale text, Data and Ora as separate Date columns, and NumeroScontrino as an
            ' integer. Every Temp table below uses the same columns.
            Str = "create table MicrelecMi310Temp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim ComandoT1 As New OleDbCommand(Str, Connessione)
            Dim Table1 As OleDbDataAdapter = ComandoT1.ExecuteScalar
            ' The StoricoTemp layout holds NumeroDocumento, NumeroDispositivo, DataEmissione, a
            ' TotaleLMN double, an Inviato integer, DataOperazione, and Protocollo and CodEsito
            ' text fields. Every StoricoTemp table below uses the same columns.
            Str = "create table StoricoTempMicrelecMi310 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim ComandoT2 As New OleDbCommand(Str, Connessione)
            Dim Table2 As OleDbDataAdapter = ComandoT2.ExecuteScalar
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Finally
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Same probe-then-create pattern and the same two table layouts as TABMicrelecMi310, applied
    ''' to MCTOverTouchTemp and StoricoTempMCTOverTouch.
    ''' </summary>
    Private Sub TABMCTOverTouch()

        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data " & _
                                   "Source=" & TextBox5.Text &
                                   ";Persist Security Info=False")
        Dim Str As Object
        Dim Tempo As String
        Dim Cnn As OleDbConnection
        Dim Cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim Als As Object
        Cnn = Connessione
        'VERIFICHIAMO LA TABELLA MCTOverTouchTemp
        Try
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' Only MCTOverTouchTemp is probed; its absence is what causes both tables to be
            ' created.
            Str = "SELECT count(ID) FROM MCTOverTouchTemp"
            Cmd = New OleDbCommand(Str, Cnn)
            dr = Cmd.ExecuteReader
            dr.Read()
            Als = dr(0)
            dr.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            Str = "create table MCTOverTouchTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim ComandoT1 As New OleDbCommand(Str, Connessione)
            Dim Table1 As OleDbDataAdapter = ComandoT1.ExecuteScalar
            ' StoricoTempMCTOverTouch is created only together with its Temp table. If it exists
            ' on its own, this CREATE throws and the exception propagates after Finally.
            Str = "create table StoricoTempMCTOverTouch (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim ComandoT2 As New OleDbCommand(Str, Connessione)
            Dim Table2 As OleDbDataAdapter = ComandoT2.ExecuteScalar
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Finally
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same probe-then-create pattern for MIAMIecr3iTemp and StoricoTempMIAMIecr3i, with the shared
    ''' Temp and StoricoTemp layouts.
    ''' </summary>
    Private Sub TABMIAMIecr3i()

        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data " & _
                                   "Source=" & TextBox5.Text &
                                   ";Persist Security Info=False")
        Dim Str As Object
        Dim Tempo As String
        Dim Cnn As OleDbConnection
        Dim Cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim Als As Object
        Cnn = Connessione
        'VERIFICHIAMO LA TABELLA MIAMIecr3iTemp
        Try
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' A failure here, whatever its cause, leads to the creation attempt below. An
            ' unreadable database file fails again at the Open in Catch.
            Str = "SELECT count(ID) FROM MIAMIecr3iTemp"
            Cmd = New OleDbCommand(Str, Cnn)
            dr = Cmd.ExecuteReader
            dr.Read()
            Als = dr(0)
            dr.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            Str = "create table MIAMIecr3iTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim ComandoT1 As New OleDbCommand(Str, Connessione)
            Dim Table1 As OleDbDataAdapter = ComandoT1.ExecuteScalar
            ' The history table follows the Temp table; if the Temp CREATE throws, this statement
            ' is not reached.
            Str = "create table StoricoTempMIAMIecr3i (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim ComandoT2 As New OleDbCommand(Str, Connessione)
            Dim Table2 As OleDbDataAdapter = ComandoT2.ExecuteScalar
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Finally
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same probe-then-create pattern for RCHTILLTemp and StoricoTempRCHTILL, with the shared Temp
    ''' and StoricoTemp layouts.
    ''' </summary>
    Private Sub TABRCHTILL()

        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data " & _
                                   "Source=" & TextBox5.Text &
                                   ";Persist Security Info=False")
        Dim Str As Object
        Dim Tempo As String
        Dim Cnn As OleDbConnection
        Dim Cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim Als As Object
        Cnn = Connessione
        'VERIFICHIAMO LA TABELLA RCHTILLTemp
        Try
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' Only the Temp table is probed; an existing Temp table means the history table is not
            ' checked at all.
            Str = "SELECT count(ID) FROM RCHTILLTemp"
            Cmd = New OleDbCommand(Str, Cnn)
            dr = Cmd.ExecuteReader
            dr.Read()
            Als = dr(0)
            dr.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            Str = "create table RCHTILLTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim ComandoT1 As New OleDbCommand(Str, Connessione)
            Dim Table1 As OleDbDataAdapter = ComandoT1.ExecuteScalar
            ' The history table gets the same StoricoTemp columns as the other pairs, so code
            ' reading one pair's columns can use the same names for the others.
            Str = "create table StoricoTempRCHTILL (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim ComandoT2 As New OleDbCommand(Str, Connessione)
            Dim Table2 As OleDbDataAdapter = ComandoT2.ExecuteScalar
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Finally
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same probe-then-create pattern for MicrelecM110Temp and StoricoTempMicrelecM110, with the
    ''' shared Temp and StoricoTemp layouts.
    ''' </summary>
    Private Sub TABMicrelecM110()

        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data " & _
                                   "Source=" & TextBox5.Text &
                                   ";Persist Security Info=False")
        Dim Str As Object
        Dim Tempo As String
        Dim Cnn As OleDbConnection
        Dim Cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim Als As Object
        Cnn = Connessione
        'VERIFICHIAMO LA TABELLA MicrelecM110Temp
        Try
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' A missing MicrelecM110Temp makes this query raise and routes control to the Catch.
            Str = "SELECT count(ID) FROM MicrelecM110Temp"
            Cmd = New OleDbCommand(Str, Cnn)
            dr = Cmd.ExecuteReader
            dr.Read()
            Als = dr(0)
            dr.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            Str = "create table MicrelecM110Temp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim ComandoT1 As New OleDbCommand(Str, Connessione)
            Dim Table1 As OleDbDataAdapter = ComandoT1.ExecuteScalar
            ' Created right after its Temp table on the same open connection, before the guarded
            ' close.
            Str = "create table StoricoTempMicrelecM110 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim ComandoT2 As New OleDbCommand(Str, Connessione)
            Dim Table2 As OleDbDataAdapter = ComandoT2.ExecuteScalar
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Finally
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same probe-then-create pattern for RCHGlobeTemp and StoricoTempRCHGlobe, with the shared
    ''' Temp and StoricoTemp layouts.
    ''' </summary>
    Private Sub TABRCHGlobe()

        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data " & _
                                   "Source=" & TextBox5.Text &
                                   ";Persist Security Info=False")
        Dim Str As Object
        Dim Tempo As String
        Dim Cnn As OleDbConnection
        Dim Cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim Als As Object
        Cnn = Connessione
        'VERIFICHIAMO LA TABELLA RCHGlobeTemp
        Try
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' Only RCHGlobeTemp is probed; its absence leads to both CREATE statements below.
            Str = "SELECT count(ID) FROM RCHGlobeTemp"
            Cmd = New OleDbCommand(Str, Cnn)
            dr = Cmd.ExecuteReader
            dr.Read()
            Als = dr(0)
            dr.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            Str = "create table RCHGlobeTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim ComandoT1 As New OleDbCommand(Str, Connessione)
            Dim Table1 As OleDbDataAdapter = ComandoT1.ExecuteScalar
            ' If StoricoTempRCHGlobe already exists, this CREATE throws after RCHGlobeTemp has
            ' been created. The next run then finds the Temp table and skips this block.
            Str = "create table StoricoTempRCHGlobe (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim ComandoT2 As New OleDbCommand(Str, Connessione)
            Dim Table2 As OleDbDataAdapter = ComandoT2.ExecuteScalar
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Finally
            ' The final guarded close leaves the connection closed whether the tables were found,
            ' created, or the creation threw.
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try

    End Sub

#End Region

End Class
