<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InsRappresentante
    Inherits InsFornitore

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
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
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(460, 228)
        Me.Label29.Name = "Label29"
        Me.Label29.TabIndex = 40
        Me.Label29.Text = "Fornitore"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(565, 225)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(295, 21)
        Me.ComboBox1.TabIndex = 41
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'InsRappresentante
        '
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label29)
        Me.Name = "InsRappresentante"
        Me.Text = "Nuovo Rappresentante"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
End Class
