''' <summary>
''' SitiWeb from the supplier card of the iNet mode.
''' </summary>
Public Class zSitiWeb

    Protected Overrides Function Scheda() As Form
        Return zSchedaFornitore
    End Function

End Class
