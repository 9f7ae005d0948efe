Imports System.Data.Common

''' <summary>
''' CaricoMerceConFattura on the MySQL server.
''' </summary>
Public Class zCaricoMerceConFattura

    Protected Overrides Function Connessione() As DbConnection
        Return ConnessioneMySql()
    End Function

End Class
