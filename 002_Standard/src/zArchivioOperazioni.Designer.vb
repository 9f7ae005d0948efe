<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zArchivioOperazioni
    Inherits ArchivioOperazioni

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'zArchivioOperazioni
        '
        Me.Name = "zArchivioOperazioni"
        Me.Text = "iNet - Archivio Operazioni"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
