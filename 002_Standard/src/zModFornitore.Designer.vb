<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zModFornitore
    Inherits ModFornitore

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'zModFornitore
        '
        Me.Name = "zModFornitore"
        Me.Text = "iNet - Modifica Fornitore"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
