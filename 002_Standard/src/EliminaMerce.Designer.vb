<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EliminaMerce
    Inherits ModMerce

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Enabled = False
        '
        'Button1
        '
        Me.Button1.Text = "Elimina Merce"
        '
        'EliminaMerce
        '
        Me.Name = "EliminaMerce"
        Me.Text = "Elimina Merce"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
