' Stand-in for the Jet/ACE OLE DB provider (System.Data.OleDb), over SQLite through Mono.Data.Sqlite:
' the data reader. Rows are read into memory when the command runs, so no SQLite lock outlives it;
' values come back as Jet types by the column's declared type (Integer, Short, Double, Decimal for
' CURRENCY, Date, Boolean, String, DBNull).
Imports System.Collections.Generic
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly mNomi As New List(Of String)
        Private ReadOnly mTipi As New List(Of TipoJet)
        Private ReadOnly mDichiarati As New List(Of String)
        Private ReadOnly mRighe As New List(Of Object())
        Private ReadOnly mComportamento As CommandBehavior
        Private ReadOnly mConnessione As OleDbConnection
        Private mSchemaSqlite As DataTable
        Private mRecordsAffected As Integer = -1
        Private mPosizione As Integer = -1
        Private mChiuso As Boolean

        ''' <summary>
        ''' Every row is read into memory before the command returns, unlike the real
        ''' OleDbDataReader, which fetches rows from the provider as Read moves forward.
        ''' </summary>
        Friend Sub New(ByVal r As SqliteDataReader, ByVal comportamento As CommandBehavior, ByVal connessione As OleDbConnection)
            mComportamento = comportamento
            mConnessione = connessione
            If r Is Nothing Then Return
            Dim n As Integer = r.VisibleFieldCount
            If n > 0 Then
                For i As Integer = 0 To n - 1
                    mNomi.Add(r.GetName(i))
                Next
                Try
                    mSchemaSqlite = r.GetSchemaTable()
                Catch ex As Exception
                End Try
            End If
            While r.Read()
                If mRighe.Count = 0 Then Dichiarati(r, n)
                Dim riga(n - 1) As Object
                For i As Integer = 0 To n - 1
                    riga(i) = Leggi(r, i, mTipi(i))
                Next
                mRighe.Add(riga)
            End While
            If mRighe.Count = 0 Then Dichiarati(r, n)
            mRecordsAffected = r.RecordsAffected
        End Sub

        Private Sub Dichiarati(ByVal r As SqliteDataReader, ByVal n As Integer)
            For i As Integer = 0 To n - 1
                Dim dichiarato As String = ""
                Try
                    dichiarato = r.GetDataTypeName(i)
                Catch ex As Exception
                End Try
                mDichiarati.Add(dichiarato)
                mTipi.Add(OleDbConnection.TipoDaDichiarato(dichiarato))
            Next
        End Sub

        Private Shared Function Leggi(ByVal r As SqliteDataReader, ByVal i As Integer, ByVal tipo As TipoJet) As Object
            If r.IsDBNull(i) Then Return DBNull.Value
            Dim v As Object
            Try
                v = r.GetValue(i)
            Catch ex As Exception
                v = r.GetString(i)
            End Try
            Return OleDbConnection.ConvertiLettura(v, tipo)
        End Function

        Private Function Riga() As Object()
            If mChiuso Then Throw New InvalidOperationException("Invalid attempt to read when reader is closed.")
            If mPosizione < 0 OrElse mPosizione >= mRighe.Count Then Throw New InvalidOperationException("No data exists for the row/column.")
            Return mRighe(mPosizione)
        End Function

        Public Overrides Function Read() As Boolean
            If mChiuso Then Throw New InvalidOperationException("Invalid attempt to read when reader is closed.")
            If mPosizione < mRighe.Count Then mPosizione += 1
            Return mPosizione < mRighe.Count
        End Function

        Public Overrides Sub Close()
            If mChiuso Then Return
            mChiuso = True
            If (mComportamento And CommandBehavior.CloseConnection) <> 0 AndAlso mConnessione IsNot Nothing Then mConnessione.Close()
        End Sub

        Public Overrides Function NextResult() As Boolean
            Return False
        End Function

        Public Overrides ReadOnly Property IsClosed() As Boolean
            Get
                Return mChiuso
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows() As Boolean
            Get
                Return mRighe.Count > 0
            End Get
        End Property

        Public Overrides ReadOnly Property Depth() As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected() As Integer
            Get
                Return mRecordsAffected
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount() As Integer
            Get
                Return mNomi.Count
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return Riga()(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Riga()(GetOrdinal(name))
            End Get
        End Property

        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Return Riga()(ordinal)
        End Function

        Public Overrides Function GetValues(ByVal values As Object()) As Integer
            Dim n As Integer = Math.Min(values.Length, mNomi.Count)
            Array.Copy(Riga(), values, n)
            Return n
        End Function

        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return TypeOf Riga()(ordinal) Is DBNull
        End Function

        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return mNomi(ordinal)
        End Function

        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Dim i As Integer = mNomi.FindIndex(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
            If i < 0 Then Throw New IndexOutOfRangeException(name)
            Return i
        End Function

        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return mDichiarati(ordinal)
        End Function

        ''' <summary>
        ''' A column whose declared type maps to no Jet type takes the type of its first non-null
        ''' value, or Object when there is none; the real reader reports the provider's column type
        ''' without looking at the data.
        ''' </summary>
        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Select Case mTipi(ordinal)
                Case TipoJet.Intero : Return GetType(Integer)
                Case TipoJet.Corto : Return GetType(Short)
                Case TipoJet.Byte : Return GetType(Byte)
                Case TipoJet.Doppio : Return GetType(Double)
                Case TipoJet.Singolo : Return GetType(Single)
                Case TipoJet.Valuta : Return GetType(Decimal)
                Case TipoJet.Data : Return GetType(Date)
                Case TipoJet.SiNo : Return GetType(Boolean)
                Case TipoJet.Testo : Return GetType(String)
                Case TipoJet.Binario : Return GetType(Byte())
            End Select
            For Each riga As Object() In mRighe
                If Not TypeOf riga(ordinal) Is DBNull Then Return riga(ordinal).GetType
            Next
            Return GetType(Object)
        End Function

        ''' <summary>Column schema for DataTable.Load and the adapter; key columns only when asked for with KeyInfo.</summary>
        Public Overrides Function GetSchemaTable() As DataTable
            If mNomi.Count = 0 Then Return Nothing
            Dim schema As New DataTable("SchemaTable")
            schema.Columns.Add("ColumnName", GetType(String))
            schema.Columns.Add("ColumnOrdinal", GetType(Integer))
            schema.Columns.Add("ColumnSize", GetType(Integer))
            schema.Columns.Add("NumericPrecision", GetType(Short))
            schema.Columns.Add("NumericScale", GetType(Short))
            schema.Columns.Add("DataType", GetType(Type))
            schema.Columns.Add("ProviderType", GetType(Integer))
            schema.Columns.Add("IsLong", GetType(Boolean))
            schema.Columns.Add("AllowDBNull", GetType(Boolean))
            schema.Columns.Add("IsReadOnly", GetType(Boolean))
            schema.Columns.Add("IsRowVersion", GetType(Boolean))
            schema.Columns.Add("IsUnique", GetType(Boolean))
            schema.Columns.Add("IsKey", GetType(Boolean))
            schema.Columns.Add("IsAutoIncrement", GetType(Boolean))
            schema.Columns.Add("BaseSchemaName", GetType(String))
            schema.Columns.Add("BaseCatalogName", GetType(String))
            schema.Columns.Add("BaseTableName", GetType(String))
            schema.Columns.Add("BaseColumnName", GetType(String))
            Dim chiavi As Boolean = (mComportamento And CommandBehavior.KeyInfo) <> 0
            For i As Integer = 0 To mNomi.Count - 1
                Dim r As DataRow = schema.NewRow()
                Dim s As DataRow = If(mSchemaSqlite IsNot Nothing AndAlso i < mSchemaSqlite.Rows.Count, mSchemaSqlite.Rows(i), Nothing)
                r("ColumnName") = mNomi(i)
                r("ColumnOrdinal") = i
                r("ColumnSize") = If(s IsNot Nothing, s("ColumnSize"), -1)
                r("DataType") = GetFieldType(i)
                r("ProviderType") = CInt(mTipi(i))
                r("IsLong") = mTipi(i) = TipoJet.Binario OrElse (mTipi(i) = TipoJet.Testo AndAlso Not mDichiarati(i).Contains("("))
                r("AllowDBNull") = If(s IsNot Nothing, s("AllowDBNull"), True)
                r("IsReadOnly") = False
                r("IsRowVersion") = False
                r("IsUnique") = chiavi AndAlso s IsNot Nothing AndAlso CBool(s("IsUnique"))
                r("IsKey") = chiavi AndAlso s IsNot Nothing AndAlso CBool(s("IsKey"))
                r("IsAutoIncrement") = s IsNot Nothing AndAlso CBool(s("IsAutoIncrement"))
                If s IsNot Nothing Then
                    r("BaseTableName") = s("BaseTableName")
                    r("BaseColumnName") = s("BaseColumnName")
                End If
                schema.Rows.Add(r)
            Next
            Return schema
        End Function

        Public Overrides Function GetEnumerator() As Collections.IEnumerator
            Return New DbEnumerator(Me)
        End Function

        ''' <summary>
        ''' This getter and the other typed getters convert with Visual Basic rules, so a value of
        ''' another type is converted where it can be (CInt turns a Double 2.5 into 2 and a string
        ''' "7" into 7). The real reader throws InvalidCastException when the column's type differs.
        ''' </summary>
        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return CBool(GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return CByte(GetValue(ordinal))
        End Function

        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer As Byte(), ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Dim dati As Byte() = DirectCast(GetValue(ordinal), Byte())
            If buffer Is Nothing Then Return dati.Length
            Dim n As Integer = CInt(Math.Max(0, Math.Min(length, dati.Length - dataOffset)))
            Array.Copy(dati, dataOffset, buffer, bufferOffset, n)
            Return n
        End Function

        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return CChar(GetValue(ordinal))
        End Function

        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer As Char(), ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Dim testo As String = GetString(ordinal)
            If buffer Is Nothing Then Return testo.Length
            Dim n As Integer = CInt(Math.Max(0, Math.Min(length, testo.Length - dataOffset)))
            testo.CopyTo(CInt(dataOffset), buffer, bufferOffset, n)
            Return n
        End Function

        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
            Return CDate(GetValue(ordinal))
        End Function

        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return CDec(GetValue(ordinal))
        End Function

        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return CDbl(GetValue(ordinal))
        End Function

        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return CSng(GetValue(ordinal))
        End Function

        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return New Guid(GetString(ordinal))
        End Function

        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return CShort(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return CInt(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return CLng(GetValue(ordinal))
        End Function

        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return CStr(GetValue(ordinal))
        End Function
    End Class

End Namespace
