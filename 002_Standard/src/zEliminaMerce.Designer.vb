<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zEliminaMerce
    Inherits EliminaMerce

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'zEliminaMerce
        '
        Me.Name = "zEliminaMerce"
        Me.Text = "iNet - Elimina Merce"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
