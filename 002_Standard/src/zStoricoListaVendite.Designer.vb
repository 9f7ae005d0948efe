<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zStoricoListaVendite
    Inherits SchermataStoricoListaVendite

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata usando Windows Form Designer.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'zStoricoListaVendite
        '
        Me.Name = "zStoricoListaVendite"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
