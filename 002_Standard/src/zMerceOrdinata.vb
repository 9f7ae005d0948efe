Imports System.Data.Common

''' <summary>
''' MerceOrdinata on the remote database.
''' </summary>
Public Class zMerceOrdinata

    Protected Overrides Function Connessione() As DbConnection
        Return ConnessioneMySql()
    End Function

End Class
