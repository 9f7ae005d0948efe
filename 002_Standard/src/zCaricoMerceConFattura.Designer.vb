<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zCaricoMerceConFattura
    Inherits CaricoMerceConFattura

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'zCaricoMerceConFattura
        '
        Me.Name = "zCaricoMerceConFattura"
        Me.Text = "iNet - Carico Merce con Fattura"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
