<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zInsDipendente
    Inherits InsDipendente

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'zInsDipendente
        '
        Me.Name = "zInsDipendente"
        Me.Text = "iNet - Nuovo Dipendente"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
