Imports System.Data.Common

''' <summary>
''' AnagraficaDipendenti on the MySQL server, opened in the iNet mode.
''' </summary>
Public Class zAnagraficaDipendenti

    Protected Overrides Function Connessione() As DbConnection
        Return ConnessioneMySql()
    End Function

    Protected Overrides Function Inserimento() As Form
        Return zInsDipendente
    End Function

    Protected Overrides Function Modifica() As Form
        Return zModDipendente
    End Function

End Class
