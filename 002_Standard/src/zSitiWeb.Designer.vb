<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zSitiWeb
    Inherits SitiWeb

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'zSitiWeb
        '
        Me.Name = "zSitiWeb"
        Me.Text = "iNet - Siti Web"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
