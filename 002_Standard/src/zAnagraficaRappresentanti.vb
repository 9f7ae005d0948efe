Imports System.Data.Common

''' <summary>
''' AnagraficaRappresentanti on the MySQL server, opened in the iNet mode.
''' </summary>
Public Class zAnagraficaRappresentanti

    Protected Overrides Function Connessione() As DbConnection
        Return ConnessioneMySql()
    End Function

    Protected Overrides Function Inserimento() As Form
        Return zInsRappresentante
    End Function

    Protected Overrides Function Modifica() As Form
        Return zModRappresentante
    End Function

End Class
