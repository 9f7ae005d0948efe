' Stand-in for the Jet/ACE OLE DB provider (System.Data.OleDb), over SQLite through Mono.Data.Sqlite:
' the command and its parameters. As in Jet, parameters are bound by position in the order they were
' added (? and @name alike, names ignored), and ExecuteScalar runs any statement, giving Nothing
' when it returns no row.
Imports System.Collections.Generic
Imports System.Data.Common

Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Inherits DbCommand

        Private mTesto As String = ""
        Private mConnessione As OleDbConnection
        Private ReadOnly mParametri As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String)
            mTesto = cmdText
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            mTesto = cmdText
            mConnessione = connection
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
            Me.New(cmdText, connection)
            DbTransaction = transaction
        End Sub

        Public Overrides Property CommandText() As String
            Get
                Return mTesto
            End Get
            Set(ByVal value As String)
                mTesto = If(value, "")
            End Set
        End Property

        Public Overrides Property CommandTimeout() As Integer = 30
        Public Overrides Property CommandType() As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible() As Boolean
        Public Overrides Property UpdatedRowSource() As UpdateRowSource = UpdateRowSource.None

        Public Shadows Property Connection() As OleDbConnection
            Get
                Return mConnessione
            End Get
            Set(ByVal value As OleDbConnection)
                mConnessione = value
            End Set
        End Property

        Protected Overrides Property DbConnection() As DbConnection
            Get
                Return mConnessione
            End Get
            Set(ByVal value As DbConnection)
                mConnessione = DirectCast(value, OleDbConnection)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters() As OleDbParameterCollection
            Get
                Return mParametri
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection() As DbParameterCollection
            Get
                Return mParametri
            End Get
        End Property

        Protected Overrides Property DbTransaction() As DbTransaction

        ''' <summary>
        ''' Does nothing here; the real OleDbCommand.Cancel tries to cancel a command that is
        ''' running.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        ''' <summary>
        ''' Does nothing here; the real Prepare has the provider prepare the command and throws
        ''' InvalidOperationException when the connection is not set or not open.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter
        End Function

        Private Function Esegui(ByVal comportamento As CommandBehavior) As OleDbDataReader
            If mConnessione Is Nothing Then Throw New InvalidOperationException("Connection property has not been initialized.")
            If mConnessione.State <> ConnectionState.Open Then Throw New InvalidOperationException("The command requires an open and available Connection. The connection's current state is closed.")
            If mConnessione.Transazione IsNot Nothing AndAlso DbTransaction IsNot mConnessione.Transazione Then Throw New InvalidOperationException("Execute requires the command to have a transaction object when the connection assigned to the command is in a pending local transaction.  The Transaction property of the command has not been initialized.")
            Return mConnessione.Esegui(mTesto, mParametri, comportamento)
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return Esegui(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(ByVal behavior As CommandBehavior) As OleDbDataReader
            Return Esegui(behavior)
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return Esegui(behavior)
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Esegui(CommandBehavior.Default).RecordsAffected
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Dim r As OleDbDataReader = Esegui(CommandBehavior.Default)
            If r.FieldCount = 0 OrElse Not r.Read() Then Return Nothing
            Return r(0)
        End Function
    End Class

    ''' <summary>
    ''' Only four members of the real OleDbType enumeration, with the same numeric values it gives
    ''' them.
    ''' </summary>
    Public Enum OleDbType
        [Integer] = 3
        [Date] = 7
        VarWChar = 202
        LongVarWChar = 203
    End Enum

    Public NotInheritable Class OleDbParameter
        Inherits DbParameter

        Private mValore As Object
        Private mTipo As OleDbType?

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            mValore = value
        End Sub

        ''' <summary>
        ''' DbType is kept apart from OleDbType here, so setting it leaves OleDbType as it was; in
        ''' the real parameter the two change together.
        ''' </summary>
        Public Overrides Property DbType() As DbType = DbType.Object
        Public Overrides Property Direction() As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable() As Boolean
        Public Overrides Property ParameterName() As String = ""
        Public Overrides Property Size() As Integer
        Public Overrides Property SourceColumn() As String = ""
        Public Overrides Property SourceColumnNullMapping() As Boolean
        Public Overrides Property SourceVersion() As DataRowVersion = DataRowVersion.Current

        Public Property OleDbType() As OleDbType
            Get
                ' When OleDbType was never set, VarWChar comes back whatever Value holds, and
                ' ValoreJet then passes the value on unconverted; the real parameter infers its
                ' type from Value.
                Return If(mTipo, OleDbType.VarWChar)
            End Get
            Set(ByVal value As OleDbType)
                mTipo = value
            End Set
        End Property

        Public Overrides Property Value() As Object
            Get
                Return mValore
            End Get
            Set(ByVal value As Object)
                mValore = value
            End Set
        End Property

        Public Overrides Sub ResetDbType()
            DbType = DbType.Object
        End Sub

        ''' <summary>The value as Jet receives it: converted to the OleDbType given with Add; Nothing has no default value.</summary>
        Friend Function ValoreJet() As Object
            If mValore Is Nothing Then Throw New OleDbException("Parameter " & ParameterName & " has no default value.", Nothing)
            If TypeOf mValore Is DBNull OrElse Not mTipo.HasValue Then Return mValore
            Select Case mTipo.Value
                Case OleDbType.Date : Return CDate(mValore)
                Case OleDbType.Integer : Return CInt(mValore)
                Case Else : Return CStr(mValore)
            End Select
        End Function
    End Class

    Public NotInheritable Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly mElenco As New List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim p As New OleDbParameter(parameterName, value)
            mElenco.Add(p)
            Return p
        End Function

        Public Overloads Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType) As OleDbParameter
            Dim p As New OleDbParameter With {.ParameterName = parameterName, .OleDbType = oleDbType}
            mElenco.Add(p)
            Return p
        End Function

        Default Public Shadows Property Item(ByVal index As Integer) As OleDbParameter
            Get
                Return mElenco(index)
            End Get
            Set(ByVal value As OleDbParameter)
                mElenco(index) = value
            End Set
        End Property

        ''' <summary>
        ''' A null value is added here, and so is a parameter already held by another collection;
        ''' the real collection throws for both.
        ''' </summary>
        Public Overloads Overrides Function Add(ByVal value As Object) As Integer
            mElenco.Add(DirectCast(value, OleDbParameter))
            Return mElenco.Count - 1
        End Function

        Public Overrides Sub AddRange(ByVal values As Array)
            For Each v As Object In values
                Add(v)
            Next
        End Sub

        Public Overrides ReadOnly Property Count() As Integer
            Get
                Return mElenco.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot() As Object
            Get
                Return mElenco
            End Get
        End Property

        Public Overrides Sub Clear()
            mElenco.Clear()
        End Sub

        Public Overloads Overrides Function Contains(ByVal value As Object) As Boolean
            Return mElenco.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overloads Overrides Function Contains(ByVal value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
            DirectCast(mElenco, Collections.ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Function GetEnumerator() As Collections.IEnumerator
            Return mElenco.GetEnumerator()
        End Function

        Protected Overloads Overrides Function GetParameter(ByVal index As Integer) As DbParameter
            Return mElenco(index)
        End Function

        Protected Overloads Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
            ' A name not in the list gives index -1, so the List indexer throws
            ' ArgumentOutOfRangeException; the real collection throws IndexOutOfRangeException.
            Return mElenco(IndexOf(parameterName))
        End Function

        Public Overloads Overrides Function IndexOf(ByVal value As Object) As Integer
            Return mElenco.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overloads Overrides Function IndexOf(ByVal parameterName As String) As Integer
            Return mElenco.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
            mElenco.Insert(index, DirectCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(ByVal value As Object)
            mElenco.Remove(DirectCast(value, OleDbParameter))
        End Sub

        Public Overloads Overrides Sub RemoveAt(ByVal index As Integer)
            mElenco.RemoveAt(index)
        End Sub

        Public Overloads Overrides Sub RemoveAt(ByVal parameterName As String)
            mElenco.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overloads Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
            mElenco(index) = DirectCast(value, OleDbParameter)
        End Sub

        Protected Overloads Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
            mElenco(IndexOf(parameterName)) = DirectCast(value, OleDbParameter)
        End Sub
    End Class

End Namespace
