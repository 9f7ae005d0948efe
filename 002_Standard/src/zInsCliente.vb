''' <summary>
''' InsCliente on the MySQL server (iAnagrafica).
''' </summary>
Public Class zInsCliente

    Protected Overrides ReadOnly Property SuMySql() As Boolean
        Get
            Return True
        End Get
    End Property

End Class
