Imports System.Data.Common

''' <summary>
''' InsRappresentante on the MySQL server, from zSchedaFornitore or zAnagraficaRappresentanti.
''' </summary>
Public Class zInsRappresentante

    Protected Overrides Function Connessione() As DbConnection
        Return ConnessioneMySql()
    End Function

    Protected Overrides Function SchedaDelFornitore() As Form
        Return zSchedaFornitore
    End Function

    Protected Overrides Function Registro() As Form
        Return zAnagraficaRappresentanti
    End Function

End Class
