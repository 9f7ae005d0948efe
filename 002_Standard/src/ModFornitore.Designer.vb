<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModFornitore
    Inherits InsFornitore

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Text = "SALVA MODIFICHE"
        '
        'ModFornitore
        '
        Me.Name = "ModFornitore"
        Me.Text = "Modifica Fornitore"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
