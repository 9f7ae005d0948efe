<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScadenzarioM
    Inherits Scadenzario

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'ScadenzarioM
        '
        Me.Name = "ScadenzarioM"
        Me.Text = "Scadenzario Mensile"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
