<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zAnagraficaRappresentanti
    Inherits AnagraficaRappresentanti

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'zAnagraficaRappresentanti
        '
        Me.Name = "zAnagraficaRappresentanti"
        Me.Text = "iNet - Anagrafica Rappresentanti"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
