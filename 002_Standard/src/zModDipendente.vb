Imports System.Data.Common

''' <summary>
''' ModDipendente on the MySQL server, from zAnagraficaDipendenti.
''' </summary>
Public Class zModDipendente

    Protected Overrides Function Connessione() As DbConnection
        Return ConnessioneMySql()
    End Function

    Protected Overrides Function Elenco() As Form
        Return zAnagraficaDipendenti
    End Function

End Class
