''' <summary>
''' Anagrafica Fornitori > MODIFICA: the supplier chosen in the register, on the screen of
''' InsFornitore, saved back into its row.
''' </summary>
Public Class ModFornitore

    Private Sub ModFornitore_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Carica(Scelto())
    End Sub

End Class
