<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zElencoUtenti
    Inherits ElencoUtenti

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'zElencoUtenti
        '
        Me.Name = "zElencoUtenti"
        Me.Text = "iNet - Elenco Utenti"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
