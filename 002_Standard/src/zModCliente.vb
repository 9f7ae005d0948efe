''' <summary>
''' ModCliente on the MySQL server (iAnagrafica).
''' </summary>
Public Class zModCliente

    Protected Overrides ReadOnly Property SuMySql() As Boolean
        Get
            Return True
        End Get
    End Property

End Class
