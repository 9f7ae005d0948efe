''' <summary>
''' Anagrafica Dipendenti > INSERISCI: the screen of InsFornitore on the Dipendenti table, which has
''' the same columns (Anagrafica's layout); Cognome, Nome, Sesso and the birth date are the person's.
''' </summary>
Public Class InsDipendente

    Protected Overrides Function Elenco() As Form
        Return AnagraficaDipendenti
    End Function

    Protected Overrides ReadOnly Property Tabella() As String
        Get
            Return "Dipendenti"
        End Get
    End Property

    Protected Overrides ReadOnly Property Voce() As String
        Get
            Return "dipendente"
        End Get
    End Property

    Protected Overrides Function Campi() As Dictionary(Of String, Control)
        Return CampiAnagrafica()
    End Function

End Class
