<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zMerceOrdinata
    Inherits MerceOrdinata

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'zMerceOrdinata
        '
        Me.Name = "zMerceOrdinata"
        Me.Text = "iNet - Merce Ordinata"
        Me.ResumeLayout(False)

    End Sub
End Class
