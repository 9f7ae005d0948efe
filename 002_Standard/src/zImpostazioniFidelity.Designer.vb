<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zImpostazioniFidelity
    Inherits ImpostazioniFidelity

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'zImpostazioniFidelity
        '
        Me.Name = "zImpostazioniFidelity"
        Me.Text = "iNet - Impostazioni Fidelity"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
