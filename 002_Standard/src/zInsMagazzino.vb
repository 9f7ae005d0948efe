Imports System.Data.Common

''' <summary>
''' InsMagazzino on the MySQL server.
''' </summary>
Public Class zInsMagazzino

    Protected Overrides Function Connessione() As DbConnection
        Return ConnessioneMySql()
    End Function

End Class
