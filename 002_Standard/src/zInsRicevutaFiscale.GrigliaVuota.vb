Partial Public Class zInsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    'Se la datagridview non contiene nessun elemento (rowcount = 0), quando clicco su di essa appare un messaggio che informa l'utente su come inserire le righe
    Private Sub DataGridView1_Click(sender As System.Object, e As System.EventArgs) Handles DataGridView1.Click
        If DataGridView1.RowCount = 0 Then
            ' MsgBox is modal, so the form waits until the notice is dismissed; doubled quotes
            ' print literal quote marks around the button name.
            MsgBox("Per inserire una riga usare gli appositi campi in basso e poi premere il tasto ""inserisci riga"".", MsgBoxStyle.Information)
            Exit Sub
        End If
    End Sub

End Class
