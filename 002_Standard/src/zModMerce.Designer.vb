<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zModMerce
    Inherits ModMerce

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'zModMerce
        '
        Me.Name = "zModMerce"
        Me.Text = "iNet - Modifica Merce"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
