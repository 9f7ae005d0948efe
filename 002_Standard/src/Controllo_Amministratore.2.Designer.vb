<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Controllo_Amministratore
    Inherits System.Windows.Forms.Form

    'Form εμφανίζει dispose για την καθαριότητα της λίστας στοιχείων.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Απαιτείται από το Windows Form Designer

    'ΣΗΜΕΙΩΣΗ: Η παρακάτω είναι απαιτούμενη από το Windows Form Designer
    'Μπορεί να τροποποιηθεί χρησιμοποιώντας το Windows Form Designer.  
    'Μην τροποποιείτε με τον επεξεργαστή κώδικα.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'Controllo_Amministratore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(115, 40)
        Me.Name = "Controllo_Amministratore"
        Me.Text = "Controllo_Amministratore"
        Me.ResumeLayout(False)

    End Sub

End Class
