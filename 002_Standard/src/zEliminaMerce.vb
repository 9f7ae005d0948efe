Imports System.Data.Common

''' <summary>
''' EliminaMerce on the MySQL server.
''' </summary>
Public Class zEliminaMerce

    Protected Overrides Function Connessione() As DbConnection
        Return ConnessioneMySql()
    End Function

End Class
