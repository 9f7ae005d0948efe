''' <summary>
''' Scadenzario > Annuale: the list of Scadenzario for the year of the chosen day (the client's
''' card has no code for it, so the list opens none).
''' </summary>
Public Class ScadenzarioA

    Protected Overrides Function Inizio(ByVal giorno As Date) As Date
        Return New Date(giorno.Year, 1, 1)
    End Function

    Protected Overrides Function Fine(ByVal inizio As Date) As Date
        Return inizio.AddYears(1)
    End Function

End Class
