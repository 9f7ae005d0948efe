' Shows a print preview of the grid, choosing between two print documents by TextBox11's
' MaxLength. It first sets the line count and page count (NumeroRighe, NumPagine); the 36 branch
' counts one line per row, while the other counts wrapped description lines and also zeroes the
' paging counters.
Imports System.Data.OleDb
Imports System.Math
Partial Public Class DelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Dim NumeroRighe As Integer
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim NumPagine As Integer
    Dim CLIENTE() As Integer
    Dim NumPagParziale As Integer = 1
    Dim GIORNO As Integer
    Dim FIVA1 As Integer
    Dim FIVA2 As Integer
    Dim FIVA3 As Integer
    Dim FIVA4 As Integer
    Dim RIGHEfatte As Integer
    Dim RigaI As Integer
    Dim RigheAssegnatePerPagina As Integer

    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Each click releases the previous dialog and builds a new one.
        If PrintPreviewDialog1 IsNot Nothing Then
            PrintPreviewDialog1.Dispose()
        End If
        If TextBox11.MaxLength = 36 Then
            If DataGridView1.Rows.Count = 0 Then
                ' An empty grid still gets one page.
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Adding 1 and subtracting 0.01 rounds up to whole pages: 40 rows give Int(2.99) =
                ' 2, 41 rows give Int(3.04) = 3.
                NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            End If
            PrintPreviewDialog1 = New PrintPreviewDialog()
            PrintPreviewDialog1.Document = PrintDocument2
            If Principale.TextBox8.Text <> "" Then
                ' A non-empty printer name from Principale replaces the default printer.
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
        Else
            STARTC = 0
            ENDC = 0
            RIGHEfatte = 0
            RigaI = 0
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = 0
                For I As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
                    ' A description in column 3 takes (length - 1) \ 35 + 1 printed lines. A
                    ' 40-character text counts as 2.
                    NumeroRighe = NumeroRighe + ((DataGridView1.Rows(I).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                Next

                ' If no description wraps, the line total equals the row count and 20 lines fit
                ' per page; any wrapped description lowers this to 14.
                If NumeroRighe = DataGridView1.Rows.Count Then
                    RigheAssegnatePerPagina = 20
                Else
                    RigheAssegnatePerPagina = 14
                End If

                ' 30 lines at 14 per page give Int(3.13) = 3 pages.
                NumPagine = Int(1 + ((NumeroRighe / RigheAssegnatePerPagina) - 0.01))
            End If

            PrintPreviewDialog1 = New PrintPreviewDialog()
            PrintPreviewDialog1.Document = PrintDocument1
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
        End If

    End Sub

End Class
