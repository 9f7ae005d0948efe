<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InsDipendente
    Inherits InsFornitore

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Text = "Cognome"
        '
        'Label3
        '
        Me.Label3.Text = "Nome"
        '
        'Label6
        '
        Me.Label6.Text = "Sesso"
        '
        'Label7
        '
        Me.Label7.Visible = True
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Visible = True
        '
        'InsDipendente
        '
        Me.Name = "InsDipendente"
        Me.Text = "Nuovo Dipendente"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
