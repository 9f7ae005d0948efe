' Stand-in for the Jet/ACE OLE DB provider (System.Data.OleDb), over SQLite through Mono.Data.Sqlite.
' Mono's own OleDb classes only throw. Here "Data Source=<path>" is an SQLite file (whatever its
' extension, still called Database.mdb); a missing file fails to open, as in Jet. With
' Extended Properties "Excel ..." or "text; ..." the sheet or the CSV file named in FROM is read into
' an in-memory SQLite table first (the reading itself is in stubs/Office/OleDbExcel.vb).
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Enum ModoJet
        Database
        Excel
        Testo
    End Enum

    Partial Public Class OleDbConnection
        Inherits DbConnection

        Private mStringa As String = ""
        Private mPercorso As String = ""
        Private mProprietà As String = ""
        Private mModo As ModoJet = ModoJet.Database
        Private mInterna As SqliteConnection
        Private mTransazione As OleDbTransaction

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ''' <summary>
        ''' The Provider keyword is never read, so a string naming any provider, or none, is taken;
        ''' the real class needs a valid Provider.
        ''' </summary>
        Public Overrides Property ConnectionString() As String
            Get
                Return mStringa
            End Get
            Set(ByVal value As String)
                mStringa = If(value, "")
                Dim parti As New DbConnectionStringBuilder
                parti.ConnectionString = mStringa
                mPercorso = If(parti.ContainsKey("Data Source"), CStr(parti("Data Source")), "")
                mProprietà = If(parti.ContainsKey("Extended Properties"), CStr(parti("Extended Properties")), "")
                If mProprietà.IndexOf("Excel", StringComparison.OrdinalIgnoreCase) >= 0 Then
                    mModo = ModoJet.Excel
                ElseIf mProprietà.Trim.StartsWith("text", StringComparison.OrdinalIgnoreCase) Then
                    mModo = ModoJet.Testo
                Else
                    mModo = ModoJet.Database
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property Database() As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource() As String
            Get
                Return mPercorso
            End Get
        End Property

        ''' <summary>
        ''' A fixed version, given even while closed; the real property reports the provider's
        ''' version and throws InvalidOperationException on a closed connection.
        ''' </summary>
        Public Overrides ReadOnly Property ServerVersion() As String
            Get
                Return "04.00.0000"
            End Get
        End Property

        Public Overrides ReadOnly Property State() As ConnectionState
            Get
                If mInterna IsNot Nothing AndAlso mInterna.State = ConnectionState.Open Then Return ConnectionState.Open
                Return ConnectionState.Closed
            End Get
        End Property

        Friend ReadOnly Property Interna() As SqliteConnection
            Get
                Return mInterna
            End Get
        End Property

        Public Overrides Sub Open()
            If State = ConnectionState.Open Then Throw New InvalidOperationException("The connection is already open.")
            Dim percorso As String = mPercorso.Replace("\"c, "/"c)
            Dim sqlite As New SqliteConnectionStringBuilder
            If mModo = ModoJet.Database Then
                If Not File.Exists(percorso) Then Throw New OleDbException("Could not find file '" & mPercorso & "'.", Nothing)
                sqlite.DataSource = percorso
                sqlite.FailIfMissing = True
            Else
                If Not File.Exists(percorso) AndAlso Not Directory.Exists(percorso) Then Throw New OleDbException("Could not find file '" & mPercorso & "'.", Nothing)
                sqlite.DataSource = ":memory:"
            End If
            mInterna = New SqliteConnection(sqlite.ConnectionString)
            Try
                mInterna.Open()
            Catch ex As SqliteException
                mInterna = Nothing
                Throw New OleDbException(ex.Message, ex)
            End Try
            OnStateChange(New StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open))
        End Sub

        Public Overrides Sub Close()
            If mInterna Is Nothing Then Return
            mTransazione = Nothing
            mInterna.Close()
            mInterna.Dispose()
            mInterna = Nothing
            OnStateChange(New StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed))
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing Then Close()
            Catch ex As Exception
            End Try
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' Always throws here; the real ChangeDatabase switches the open connection to another
        ''' database.
        ''' </summary>
        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException()
        End Sub

        ''' <summary>One transaction at a time, as Jet: its commands run inside it until Commit or Rollback; closing the connection rolls it back.</summary>
        Public Shadows Function BeginTransaction() As OleDbTransaction
            If State <> ConnectionState.Open Then Throw New InvalidOperationException("The connection is closed.")
            If mTransazione IsNot Nothing Then Throw New InvalidOperationException("OleDbConnection does not support parallel transactions.")
            EseguiSemplice("BEGIN")
            mTransazione = New OleDbTransaction(Me)
            Return mTransazione
        End Function

        ''' <summary>
        ''' isolationLevel is ignored here; the real overload asks the provider for that level.
        ''' </summary>
        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            Return BeginTransaction()
        End Function

        Friend ReadOnly Property Transazione() As OleDbTransaction
            Get
                Return mTransazione
            End Get
        End Property

        Friend Sub ChiudiTransazione(ByVal conferma As Boolean)
            mTransazione = Nothing
            EseguiSemplice(If(conferma, "COMMIT", "ROLLBACK"))
        End Sub

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function

        ''' <summary>Only OleDbSchemaGuid.Tables: TABLE_NAME in column 2, TABLE_TYPE ("TABLE", "VIEW") in column 3.</summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            ' schema and restrictions are never read, so any Guid gives this table list, and a
            ' filter such as {Nothing, Nothing, Nothing, "TABLE"} still returns views too; the
            ' real call applies both.
            If State <> ConnectionState.Open Then Throw New InvalidOperationException("The connection is closed.")
            Dim tabella As New DataTable("Tables")
            For Each nome As String In New String() {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE", "TABLE_GUID", "DESCRIPTION", "TABLE_PROPID", "DATE_CREATED", "DATE_MODIFIED"}
                tabella.Columns.Add(nome, If(nome.StartsWith("DATE"), GetType(Date), If(nome = "TABLE_GUID", GetType(Guid), If(nome = "TABLE_PROPID", GetType(Long), GetType(String)))))
            Next
            Using cmd As New SqliteCommand("SELECT name, type FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite!_%' ESCAPE '!' ORDER BY name", mInterna)
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        tabella.Rows.Add(DBNull.Value, DBNull.Value, r.GetString(0), r.GetString(1).ToUpperInvariant)
                    End While
                End Using
            End Using
            Return tabella
        End Function

        ''' <summary>Runs a Jet statement: translated, its parameters bound in order, the results read into memory.</summary>
        Friend Function Esegui(ByVal testo As String, ByVal parametri As OleDbParameterCollection, ByVal comportamento As CommandBehavior) As OleDbDataReader
            Dim istruzioni As List(Of Istruzione)
            Try
                istruzioni = Traduci(testo)
            Catch ex As OleDbException
                Throw
            Catch ex As Exception
                Throw New OleDbException("Syntax error in SQL statement: " & ex.Message, ex)
            End Try
            Dim lettore As New OleDbDataReader(Nothing, comportamento, Me)
            Dim ddl As Boolean = testo.TrimStart.StartsWith("CREATE", StringComparison.OrdinalIgnoreCase) OrElse
                testo.TrimStart.StartsWith("ALTER", StringComparison.OrdinalIgnoreCase) OrElse
                testo.TrimStart.StartsWith("DROP", StringComparison.OrdinalIgnoreCase)
            Dim transazione As Boolean = mTransazione Is Nothing AndAlso (istruzioni.Count > 1 OrElse (istruzioni.Count = 1 AndAlso istruzioni(0).Ricostruzione IsNot Nothing))
            Try
                If transazione Then EseguiSemplice("BEGIN")
                Dim p As Integer = 0
                For Each ist As Istruzione In istruzioni
                    If ist.Ricostruzione IsNot Nothing Then
                        Ricostruisci(ist)
                        Continue For
                    End If
                    Using cmd As New SqliteCommand(ist.Testo, mInterna)
                        For Each tipo As TipoJet In ist.TipiParametri
                            If parametri Is Nothing OrElse p >= parametri.Count Then Throw New OleDbException("No value given for one or more required parameters.", Nothing)
                            cmd.Parameters.Add(New SqliteParameter With {.Value = ConvertiValore(parametri(p).ValoreJet(), tipo)})
                            p += 1
                        Next
                        Using r As SqliteDataReader = cmd.ExecuteReader(comportamento And Not CommandBehavior.CloseConnection)
                            lettore = New OleDbDataReader(r, comportamento, Me)
                        End Using
                    End Using
                Next
                If transazione Then EseguiSemplice("COMMIT")
            Catch ex As Exception
                If transazione Then
                    Try
                        EseguiSemplice("ROLLBACK")
                    Catch
                    End Try
                End If
                If TypeOf ex Is SqliteException Then Throw New OleDbException(ex.Message, ex)
                Throw
            Finally
                If ddl Then DimenticaColonne()
            End Try
            Return lettore
        End Function

        Private Sub EseguiSemplice(ByVal testo As String)
            Using cmd As New SqliteCommand(testo, mInterna)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>Excel and text sources: the table after FROM ([Sheet$] or file.csv) is read into the in-memory database under that name.</summary>
        Private Sub PreparaTabelleEsterne(ByVal g As List(Of Gettone))
            Dim i As Integer = -1
            While i + 2 < g.Count
                i += 1
                If Not g(i).Uguale("FROM") Then Continue While
                Dim j As Integer = i + 1
                Dim nome As String = ""
                If g(j).Genere = Genere.Nome Then
                    nome = g(j).Testo
                    j += 1
                Else
                    While j < g.Count AndAlso (g(j).Genere = Genere.Parola OrElse g(j).Genere = Genere.Numero OrElse g(j).Uguale(".") OrElse g(j).Uguale("-")) AndAlso Not g(j).Uguale("WHERE") AndAlso Not g(j).Uguale("ORDER")
                        nome &= g(j).Testo
                        j += 1
                    End While
                End If
                If nome = "" Then Continue While
                g.RemoveRange(i + 1, j - i - 1)
                g.Insert(i + 1, New Gettone(Genere.Nome, nome))
                CaricaTabellaEsterna(nome)
            End While
        End Sub

        Private Sub CaricaTabellaEsterna(ByVal nome As String)
            Dim tabella As DataTable = Nothing
            LeggiTabellaEsterna(nome, tabella)
            If tabella Is Nothing Then Throw New OleDbException("Could not read '" & nome & "' from '" & mPercorso & "'.", Nothing)
            Dim nomeSql As String = "[" & Normalizza(nome).Replace("]", "") & "]"
            Dim colonne As New List(Of String)
            Dim segnaposto As New List(Of String)
            For Each c As DataColumn In tabella.Columns
                colonne.Add("[" & c.ColumnName.Replace("]", "") & "]")
                segnaposto.Add("?")
            Next
            EseguiSemplice("DROP TABLE IF EXISTS " & nomeSql)
            EseguiSemplice("CREATE TABLE " & nomeSql & " (" & String.Join(", ", colonne.ToArray) & ")")
            EseguiSemplice("BEGIN")
            For Each riga As DataRow In tabella.Rows
                Using cmd As New SqliteCommand("INSERT INTO " & nomeSql & " VALUES (" & String.Join(", ", segnaposto.ToArray) & ")", mInterna)
                    For Each v As Object In riga.ItemArray
                        cmd.Parameters.Add(New SqliteParameter With {.Value = ConvertiValore(v, TipoJet.Nessuno)})
                    Next
                    cmd.ExecuteNonQuery()
                End Using
            Next
            EseguiSemplice("COMMIT")
            DimenticaColonne()
        End Sub

        ''' <summary>Reads the sheet or the CSV file named nome; where no reader is compiled in, tabella stays Nothing.</summary>
        Partial Private Sub LeggiTabellaEsterna(ByVal nome As String, ByRef tabella As DataTable)
        End Sub

    End Class

    Public NotInheritable Class OleDbTransaction
        Inherits DbTransaction

        Private mConnessione As OleDbConnection

        Friend Sub New(ByVal connessione As OleDbConnection)
            mConnessione = connessione
        End Sub

        Protected Overrides ReadOnly Property DbConnection() As DbConnection
            Get
                Return mConnessione
            End Get
        End Property

        ''' <summary>
        ''' Always ReadCommitted here; the real transaction reports the level it was begun with.
        ''' </summary>
        Public Overrides ReadOnly Property IsolationLevel() As IsolationLevel
            Get
                Return IsolationLevel.ReadCommitted
            End Get
        End Property

        Public Overrides Sub Commit()
            If mConnessione Is Nothing Then Throw New InvalidOperationException("This OleDbTransaction has completed; it is no longer usable.")
            mConnessione.ChiudiTransazione(True)
            mConnessione = Nothing
        End Sub

        Public Overrides Sub Rollback()
            If mConnessione Is Nothing Then Throw New InvalidOperationException("This OleDbTransaction has completed; it is no longer usable.")
            mConnessione.ChiudiTransazione(False)
            mConnessione = Nothing
        End Sub
    End Class

    ''' <summary>
    ''' Only the Tables field of the real class's many schema Guids.
    ''' </summary>
    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    End Class

    ''' <summary>
    ''' No Errors collection or provider error codes here, unlike the real OleDbException, which
    ''' carries the provider's errors.
    ''' </summary>
    Public NotInheritable Class OleDbException
        Inherits DbException

        Friend Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

End Namespace
