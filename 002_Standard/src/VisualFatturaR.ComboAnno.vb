' Resets ComboBox1, ComboBox9 and ComboBox7 whenever ComboBox11's selection changes, then calls
' cancellafattura, filtroanno and riempiGRIGLIAfatture in that order; typed keys on ComboBox11 are
' discarded.
Partial Public Class VisualFatturaR
    Inherits System.Windows.Forms.Form

    Private Sub ComboBox11_SelectedIndexChanged(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) _
                                       Handles ComboBox11.SelectedIndexChanged


        ComboBox1.Text = "Selezionare"
        ComboBox9.Text = "Selezionare"
        ComboBox7.Text = ""
        cancellafattura()
        filtroanno()
        riempiGRIGLIAfatture()
    End Sub


    Private Sub PrintPreviewDialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewDialog1.Load

    End Sub


    Private Sub ComboBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox11.KeyPress
        ' Marking each key press handled keeps typed text out of the box, so ComboBox11 changes
        ' only through list picks.
        e.Handled = True
    End Sub


End Class
