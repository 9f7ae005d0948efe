Imports System.Data.Common

''' <summary>
''' InsFornitore on the MySQL server, from zAnagraficaFornitori.
''' </summary>
Public Class zInsFornitore

    Protected Overrides Function Connessione() As DbConnection
        Return ConnessioneMySql()
    End Function

    Protected Overrides Function Elenco() As Form
        Return zAnagraficaFornitori
    End Function

End Class
