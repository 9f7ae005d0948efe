<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zCodBarCreatorUPC
    Inherits zCodBarCreator

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'zCodBarCreatorUPC
        '
        Me.Name = "zCodBarCreatorUPC"
        Me.Text = "Stampa Codice a Barre UPC"
        Me.ResumeLayout(False)

    End Sub
End Class
