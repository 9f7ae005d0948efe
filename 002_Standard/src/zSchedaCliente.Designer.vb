<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zSchedaCliente
    Inherits SchedaCliente

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'zSchedaCliente
        '
        Me.Name = "zSchedaCliente"
        Me.Text = "iNet - Scheda Cliente"
        Me.ResumeLayout(False)

    End Sub
End Class
