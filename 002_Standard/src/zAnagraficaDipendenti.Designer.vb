<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zAnagraficaDipendenti
    Inherits AnagraficaDipendenti

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'zAnagraficaDipendenti
        '
        Me.Name = "zAnagraficaDipendenti"
        Me.Text = "iNet - Anagrafica Dipendenti"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
