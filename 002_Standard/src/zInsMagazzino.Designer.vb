<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zInsMagazzino
    Inherits InsMagazzino

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'zInsMagazzino
        '
        Me.Name = "zInsMagazzino"
        Me.Text = "iNet - Inserisci Magazzino"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
