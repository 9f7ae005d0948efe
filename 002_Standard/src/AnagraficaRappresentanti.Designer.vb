<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnagraficaRappresentanti
    Inherits AnagraficaDipendenti

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Text = "INSERISCI UN NUOVO RAPPRESENTANTE"
        '
        'Button2
        '
        Me.Button2.Text = "MODIFICA IL RAPPRESENTANTE SELEZIONATO"
        '
        'Button3
        '
        Me.Button3.Text = "ELIMINA IL RAPPRESENTANTE SELEZIONATO"
        '
        'Button5
        '
        Me.Button5.Visible = False
        '
        'AnagraficaRappresentanti
        '
        Me.Name = "AnagraficaRappresentanti"
        Me.Text = "Anagrafica Rappresentanti"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
