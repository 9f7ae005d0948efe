''' <summary>
''' Anagrafiche > Anagrafica Rappresentanti: the register of AnagraficaDipendenti on the
''' Rappresentanti table, with new (InsRappresentante) and modify (ModRappresentante); a
''' representative has no card of its own.
''' </summary>
Public Class AnagraficaRappresentanti

    Protected Overrides ReadOnly Property Tabella() As String
        Get
            Return "Rappresentanti"
        End Get
    End Property

    Protected Overrides ReadOnly Property Voce() As String
        Get
            Return "rappresentante"
        End Get
    End Property

    Protected Overrides Function Inserimento() As Form
        Return InsRappresentante
    End Function

    Protected Overrides Function Modifica() As Form
        Return ModRappresentante
    End Function

End Class
