Imports System.Data.Common

''' <summary>
''' InsDipendente on the MySQL server, from zAnagraficaDipendenti.
''' </summary>
Public Class zInsDipendente

    Protected Overrides Function Connessione() As DbConnection
        Return ConnessioneMySql()
    End Function

    Protected Overrides Function Elenco() As Form
        Return zAnagraficaDipendenti
    End Function

End Class
