Imports System.Data.Common

''' <summary>
''' ModMerce on the MySQL server.
''' </summary>
Public Class zModMerce

    Protected Overrides Function Connessione() As DbConnection
        Return ConnessioneMySql()
    End Function

End Class
