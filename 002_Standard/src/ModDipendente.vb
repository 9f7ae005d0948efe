''' <summary>
''' Anagrafica Dipendenti > MODIFICA: the employee chosen in the register, saved back into its row.
''' </summary>
Public Class ModDipendente

    Private Sub ModDipendente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Carica(Scelto())
    End Sub

End Class
