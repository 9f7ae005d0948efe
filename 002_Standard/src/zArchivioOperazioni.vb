Imports System.Data.Common

''' <summary>
''' ArchivioOperazioni on the MySQL server.
''' </summary>
Public Class zArchivioOperazioni

    Protected Overrides Function Connessione() As DbConnection
        Return ConnessioneMySql()
    End Function

End Class
