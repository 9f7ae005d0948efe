<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InsRappresentante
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
        Me.Label6.Visible = False
        '
        'TextBox6
        '
        Me.TextBox6.Visible = False
        '
        'Label11
        '
        Me.Label11.Visible = False
        '
        'TextBox28
        '
        Me.TextBox28.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Visible = False
        '
        'Label7
        '
        Me.Label7.Visible = True
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Visible = True
        '
        'Label29
        '
        Me.Label29.Visible = True
        '
        'ComboBox1
        '
        Me.ComboBox1.Visible = True
        '
        'InsRappresentante
        '
        Me.Name = "InsRappresentante"
        Me.Text = "Nuovo Rappresentante"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
