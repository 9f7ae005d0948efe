''' <summary>
''' Storico Lista Vendite in modalità iNet. Le liste vendita vengono scritte solo nel database
''' locale (Vendita, Sistema TS Rapido e Registratore di Cassa usano tutti OleDb), quindi anche
''' in questa modalità la schermata è quella di StoricoListaVendite, sugli stessi dati.
''' </summary>
Public Class zStoricoListaVendite
    Inherits StoricoListaVendite
End Class
