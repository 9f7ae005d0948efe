<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zInsRappresentante
    Inherits InsRappresentante

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'zInsRappresentante
        '
        Me.Name = "zInsRappresentante"
        Me.Text = "iNet - Nuovo Rappresentante"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
