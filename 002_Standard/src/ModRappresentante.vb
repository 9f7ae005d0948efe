''' <summary>
''' The representative chosen on the supplier card or in Anagrafica Rappresentanti, saved back into
''' its row.
''' </summary>
Public Class ModRappresentante

    Private Sub ModRappresentante_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Carica(Scelto())
    End Sub

End Class
