''' <summary>
''' The label of one barcode, from the goods forms' Stampa EAN-13 button (zCodBarCreatorUPC: Stampa
''' UPC), which hands on the code they show: its bars drawn, then printed through the preview.
''' </summary>
Public Class zCodBarCreator

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Dim immagine As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Button1.Enabled = IsNumeric(TextBox1.Text) And (TextBox1.Text.Length = 12 Or TextBox1.Text.Length = 13)
        Using g As Graphics = Graphics.FromImage(immagine)
            g.Clear(Color.White)
            If Button1.Enabled Then DisegnaCodiceABarre(g, TextBox1.Text, 20, 10, 2, 75)
        End Using
        PictureBox1.Image = immagine
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        DisegnaCodiceABarre(e.Graphics, TextBox1.Text, e.MarginBounds.Left, e.MarginBounds.Top, 2, 75)
    End Sub

End Class
