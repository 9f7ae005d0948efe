' Stand-in for the Jet/ACE OLE DB provider (System.Data.OleDb), over SQLite through Mono.Data.Sqlite:
' the data adapter (Fill, Update, MissingSchemaAction come from DbDataAdapter) and the command
' builder that writes its INSERT/UPDATE/DELETE with ? placeholders and [bracketed] names.
Imports System.Data.Common

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbDataAdapter
        Inherits DbDataAdapter

        Friend Event Aggiornamento(ByVal e As RowUpdatingEventArgs)

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Protected Overrides Sub OnRowUpdating(ByVal value As RowUpdatingEventArgs)
            RaiseEvent Aggiornamento(value)
        End Sub
    End Class

    Public NotInheritable Class OleDbCommandBuilder
        Inherits DbCommandBuilder

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            QuotePrefix = "["
            QuoteSuffix = "]"
            DataAdapter = adapter
        End Sub

        ''' <summary>
        ''' Empty body: no parameter gets an OleDbType from the schema row, unlike the real
        ''' OleDbCommandBuilder, which sets it from the column's ProviderType.
        ''' </summary>
        Protected Overrides Sub ApplyParameterInfo(ByVal parameter As DbParameter, ByVal datarow As DataRow, ByVal statementType As StatementType, ByVal whereClause As Boolean)
        End Sub

        Protected Overrides Function GetParameterName(ByVal parameterOrdinal As Integer) As String
            Return "p" & parameterOrdinal
        End Function

        Protected Overrides Function GetParameterName(ByVal parameterName As String) As String
            Return "@" & parameterName
        End Function

        Protected Overrides Function GetParameterPlaceholder(ByVal parameterOrdinal As Integer) As String
            Return "?"
        End Function

        Protected Overrides Sub SetRowUpdatingHandler(ByVal adapter As DbDataAdapter)
            Dim a As OleDbDataAdapter = DirectCast(adapter, OleDbDataAdapter)
            If a Is DataAdapter Then
                RemoveHandler a.Aggiornamento, AddressOf RowUpdatingHandler
            Else
                AddHandler a.Aggiornamento, AddressOf RowUpdatingHandler
            End If
        End Sub
    End Class

End Namespace
