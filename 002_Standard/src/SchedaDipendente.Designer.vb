<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SchedaDipendente
    Inherits ModDipendente

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'SchedaDipendente
        '
        Me.Name = "SchedaDipendente"
        Me.Text = "Scheda Dipendente"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
