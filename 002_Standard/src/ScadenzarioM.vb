''' <summary>
''' Scadenzario > Mensile: the list of Scadenzario for the month of the chosen day; the client's
''' card reads it by the code "4".
''' </summary>
Public Class ScadenzarioM

    Protected Overrides Function Inizio(ByVal giorno As Date) As Date
        Return New Date(giorno.Year, giorno.Month, 1)
    End Function

    Protected Overrides Function Fine(ByVal inizio As Date) As Date
        Return inizio.AddMonths(1)
    End Function

    Protected Overrides ReadOnly Property CodiceScheda() As String
        Get
            Return "4"
        End Get
    End Property

End Class
