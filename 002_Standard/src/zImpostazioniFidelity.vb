Imports System.Data.Common

''' <summary>
''' ImpostazioniFidelity on the MySQL server, opened in the iNet mode.
''' </summary>
Public Class zImpostazioniFidelity

    Protected Overrides Function Connessione() As DbConnection
        Return ConnessioneMySql()
    End Function

End Class
