' When the grid is clicked while empty, shows an informational message directing the user to the
' bottom fields and the insert-row button.
Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub DataGridView1_Click(sender As System.Object, e As System.EventArgs) Handles DataGridView1.Click
        ' Clicks on a grid that already holds rows do nothing.
        If DataGridView1.RowCount = 0 Then
            MsgBox("Per inserire una riga usare gli appositi campi in basso e poi premere il tasto ""inserisci riga"".", vbInformation)
        End If
    End Sub

End Class
