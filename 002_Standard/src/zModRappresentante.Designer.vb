<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zModRappresentante
    Inherits ModRappresentante

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'zModRappresentante
        '
        Me.Name = "zModRappresentante"
        Me.Text = "iNet - Modifica Rappresentante"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
