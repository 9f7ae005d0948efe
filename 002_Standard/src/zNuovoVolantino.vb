''' <summary>
''' Gestione Volantini in modalità iNet: NuovoVolantino on the MySQL server, where the offers
''' (OfferteVolantini) and the flyers (VolantiniTot, ContenutoVolantini) are kept.
''' </summary>
Public Class zNuovoVolantino
    Inherits NuovoVolantino

    Protected Overrides Function Connessione() As Common.DbConnection
        Return ConnessioneMySql()
    End Function

End Class
