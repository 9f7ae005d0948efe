Imports System.Data.Common

''' <summary>
''' ElencoUtenti on the MySQL server.
''' </summary>
Public Class zElencoUtenti

    Protected Overrides Function Connessione() As DbConnection
        Return ConnessioneMySql()
    End Function

End Class
