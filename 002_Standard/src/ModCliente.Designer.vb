<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModCliente
    Inherits InsCliente

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'ModCliente
        '
        Me.Name = "ModCliente"
        Me.Text = "Modifica Cliente"
        Me.ResumeLayout(False)

    End Sub
End Class
