Imports System.Data.Common

''' <summary>
''' ModFornitore on the MySQL server, from zAnagraficaFornitori.
''' </summary>
Public Class zModFornitore

    Protected Overrides Function Connessione() As DbConnection
        Return ConnessioneMySql()
    End Function

    Protected Overrides Function Elenco() As Form
        Return zAnagraficaFornitori
    End Function

End Class
