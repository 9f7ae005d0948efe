' Event handlers for part of the invoice form. Two buttons count the carriage-return-separated
' lines in a column of the selected DataGridView23 row and store that count and a page count in
' NumeroRighe and NumPagine. Each then shows a fresh print preview of PrintDocument1 or
' PrintDocument2. Other handlers toggle panels, keep two input fields mutually exclusive, open a
' web page and recompute through numerofattura.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    Private Sub Panel32_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel32.Paint

    End Sub

    Private Sub Button71_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button71.Click
        'calcolo del numero di pagine
        If DataGridView23.CurrentRow Is Nothing Then Exit Sub
        ' Column 12 holds the multi-line text, and each carriage return starts a new printed line.
        Dim c As String = DataGridView23.Item(12, DataGridView23.CurrentRow.Index).Value.ToString
        Dim idat As String() = c.Split(vbCr)
        NumeroRighe = idat.GetLength(0)
        If NumeroRighe = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = idat.GetLength(0)
            ' Pages hold 43 lines, and subtracting 0.01 before truncating keeps exact multiples on
            ' the lower count: 43 lines gives Int(1.99) = 1, while 44 gives Int(2.013) = 2.
            NumPagine = Int(1 + NumeroRighe / 43 - 0.01)
        End If


        ' A new dialog is built on each click so the preview shows the counts just set, after the
        ' previous dialog is disposed.
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1

        ' When Principale.TextBox8 is empty, the document keeps its current printer.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If

        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub Button70_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button70.Click
        If DataGridView23.CurrentRow Is Nothing Then Exit Sub
        ' This is the same flow as Button71, but it reads column 13 and previews PrintDocument2.
        Dim c As String = DataGridView23.Item(13, DataGridView23.CurrentRow.Index).Value.ToString
        Dim idat As String() = c.Split(vbCr)
        NumeroRighe = idat.GetLength(0)
        If NumeroRighe = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = idat.GetLength(0)
            NumPagine = Int(1 + NumeroRighe / 43 - 0.01)
        End If
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument2

        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If

        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub ToolStripContainer1_LeftToolStripPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CheckBox21_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox21.CheckedChanged
        If CheckBox21.Checked = True Then
            Panel33.Enabled = True
        Else
            Panel33.Enabled = False
        End If
    End Sub

    Private Sub TextBox55_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox55.TextChanged
        If TextBox55.Text <> "" Then
            ' Clearing TextBox56 raises its TextChanged, but the empty text fails that handler's
            ' test, so the two handlers do not loop. Nothing shown here enables the fields again.
            TextBox56.Text = ""
            TextBox56.Enabled = False
            ComboBox7.Text = ""
            ComboBox7.Enabled = False
        End If
    End Sub

    Private Sub TextBox56_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox56.TextChanged
        If TextBox56.Text <> "" Then
            TextBox55.Text = ""
            TextBox55.Enabled = False
        End If
    End Sub

    Private Sub Button75_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button75.Click
        ' This opens the address with the system's default handler, usually the browser.
        System.Diagnostics.Process.Start("https://sdi.fatturapa.gov.it/SdI2FatturaPAWeb/AccediAlServizioAction.do?pagina=controlla_fattura")
    End Sub

    Private Sub TextBox74_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox74.TextChanged
        ' This runs on every keystroke, not only when editing finishes.
        numerofattura()
    End Sub
End Class
