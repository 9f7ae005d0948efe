Imports System.Data.Common

''' <summary>
''' Scadenzario on the MySQL server, opened in the iNet mode (its client card reads Scadenzario, so
''' the list opens none).
''' </summary>
Public Class zScadenzario

    Protected Overrides Function Connessione() As DbConnection
        Return ConnessioneMySql()
    End Function

End Class
