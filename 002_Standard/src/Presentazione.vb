''' <summary>
''' Schermata di avvio: Principale la mostra all'apertura e la chiude a caricamento finito.
''' </summary>
Public Class Presentazione

    Private Sub Presentazione_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label2.Text = "Versione " & Application.ProductVersion
    End Sub
End Class
