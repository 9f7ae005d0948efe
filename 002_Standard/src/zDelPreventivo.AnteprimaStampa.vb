' Counts the grid's rows and the 20-row pages they fill, then shows a modal print preview of
' PrintDocument1.
Imports MySql.Data.MySqlClient
Partial Public Class zDelPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument

    ''' <summary>
    ''' Button7_Click sets these before the preview opens.
    ''' </summary>
    Dim NumeroRighe, NumPagine As Integer
    Dim CLIENTE() As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Pages hold 20 rows and the count rounds up: 20 rows gives Int(1.99) = 1 page, and 21
            ' rows gives Int(2.04) = 2 pages.
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
        End If
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1

        ' The document uses the printer named on Principale only when that box holds text.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
        ' A new dialog is created on each click, so it is disposed once the modal preview closes.
        PrintPreviewDialog1.Dispose()
    End Sub


End Class
