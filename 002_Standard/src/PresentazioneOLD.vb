''' <summary>
''' Schermata di avvio per le versioni di Windows più vecchie (senza barra animata): Principale la
''' mostra all'apertura al posto di Presentazione e la chiude a caricamento finito.
''' </summary>
Public Class PresentazioneOLD

    Private Sub PresentazioneOLD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label2.Text = "Versione " & Application.ProductVersion
    End Sub
End Class
