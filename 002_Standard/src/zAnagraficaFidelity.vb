Imports System.Data.Common

''' <summary>
''' AnagraficaFidelity on the MySQL server, opened in the iNet mode.
''' </summary>
Public Class zAnagraficaFidelity

    Protected Overrides Function Connessione() As DbConnection
        Return ConnessioneMySql()
    End Function

End Class
