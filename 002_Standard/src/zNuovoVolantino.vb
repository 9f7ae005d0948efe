''' <summary>
''' Gestione Volantini in modalità iNet. Le tabelle dei volantini (VolantiniTot,
''' ContenutoVolantini) esistono solo nel database locale, dove Principale le crea, quindi la
''' schermata è quella di NuovoVolantino, sugli stessi dati.
''' </summary>
Public Class zNuovoVolantino
    Inherits NuovoVolantino
End Class
