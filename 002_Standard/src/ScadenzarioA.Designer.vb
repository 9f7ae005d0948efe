<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScadenzarioA
    Inherits Scadenzario

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'Button4
        '
        Me.Button4.Visible = False
        '
        'ScadenzarioA
        '
        Me.Name = "ScadenzarioA"
        Me.Text = "Scadenzario Annuale"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
