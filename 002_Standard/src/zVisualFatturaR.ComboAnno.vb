' Makes ComboBox11 pick-only and, on each new selection, resets ComboBox1, ComboBox9 and ComboBox7
' before calling cancellafattura, filtroanno and riempiGRIGLIAfatture in that order.
Partial Public Class zVisualFatturaR
    Inherits System.Windows.Forms.Form

    Private Sub ComboBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox11.KeyPress
        ' Marking every key press handled blocks typed input, so the text changes only by picking
        ' an item from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox11_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox11.SelectedIndexChanged
        ComboBox1.Text = "Selezionare"

        ComboBox9.Text = "Selezionare"

        ComboBox7.Text = ""
        cancellafattura()
        filtroanno()
        riempiGRIGLIAfatture()
    End Sub

    Private Sub PrintPreviewDialog1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewDialog1.Load

    End Sub
End Class
