' Shows the barcode queue in the grid, deletes one or all of its rows, then lays the rows out into
' page, row and column slots and prints from that layout. The grid keeps the SELECT's column
' order, so cell 0 is the ID used for deletion and cells 1 to 5 are copied into the layout. Pagina
' carries the page number between the print handler's calls.
Imports System.Data.Common

''' <summary>
''' Coda di Stampa Bar Code: the barcodes that the goods loads queue (TabCodaCaricoCodBar) printed as
''' labels, 16 a page: Stampa lays them out in TabCodaStampaCodBar (page, row and column of each)
''' and prints the pages through the preview. Opened from the menu and from the load forms, on the
''' storage the goods forms use.
''' </summary>
Public Class zCodaStampaCodBar

    ''' <summary>
    ''' Page the next PrintPage call draws; set to 1 before the preview opens.
    ''' </summary>
    Dim Pagina As Integer

    Private Sub zCodaStampaCodBar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RiempiCoda()
    End Sub

    Private Sub RiempiCoda()
        On Error GoTo Errore
        DataGridView1.Rows.Clear()
        For Each riga As DataRow In LeggiRighe(ConnessioneMerce(), "SELECT ID,CODBAR,Modello,Colore,Prezzo,Linea FROM TabCodaCaricoCodBar ORDER BY ID").Rows
            DataGridView1.Rows.Add(riga.ItemArray)
        Next
' Also reached after a normal run, so Err.Number 0 separates success from an error.
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        EseguiComando(ConnessioneMerce(), "DELETE FROM TabCodaCaricoCodBar WHERE ID=@p0", DataGridView1.CurrentRow.Cells(0).Value)
        RiempiCoda()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If MsgBox("Svuotare la coda di stampa?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Both tables are emptied, so no earlier page layout survives.
            EseguiComando(ConnessioneMerce(), "DELETE FROM TabCodaCaricoCodBar")
            EseguiComando(ConnessioneMerce(), "DELETE FROM TabCodaStampaCodBar")
            RiempiCoda()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo Errore
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("La coda di stampa è vuota!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim cn As DbConnection = ConnessioneMerce()
        ' The old layout is removed so the pages hold only the current queue.
        EseguiComando(cn, "DELETE FROM TabCodaStampaCodBar")
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            Dim r As DataGridViewRow = DataGridView1.Rows(i)
            ' Grid position i gives page i \ 16 + 1, row (i Mod 16) \ 4 + 1 and column i Mod 4 +
            ' 1. Example: i = 21 gives page 2, row 2, column 2.
            EseguiComando(cn, "INSERT INTO TabCodaStampaCodBar (CODBAR,Modello,Colore,Prezzo,Linea,Pagina,Riga,Colonna) VALUES (" & Segnaposti(8) & ")",
                          r.Cells(1).Value, r.Cells(2).Value, r.Cells(3).Value, r.Cells(4).Value, r.Cells(5).Value, i \ 16 + 1, (i Mod 16) \ 4 + 1, i Mod 4 + 1)
        Next
        Pagina = 1
        PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    ''' <summary>
    ''' One page of labels, four across and four down: the bars, then model, colour, line and price.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim cn As DbConnection = ConnessioneMerce()
        Dim larga As Single = e.MarginBounds.Width / 4
        Dim alta As Single = e.MarginBounds.Height / 4
        Using carattere As New Font("Arial", 7)
            For Each etichetta As DataRow In LeggiRighe(cn, "SELECT CODBAR,Modello,Colore,Linea,Prezzo,Riga,Colonna FROM TabCodaStampaCodBar WHERE Pagina=@p0", Pagina).Rows
                ' Item 6 is Colonna and item 5 is Riga, following this SELECT's order, where Linea
                ' comes before Prezzo.
                Dim x As Single = e.MarginBounds.Left + (etichetta(6) - 1) * larga
                Dim y As Single = e.MarginBounds.Top + (etichetta(5) - 1) * alta
                ' Only 12- or 13-character codes get bars; the text below them is printed either
                ' way.
                If etichetta(0).ToString.Length = 12 Or etichetta(0).ToString.Length = 13 Then DisegnaCodiceABarre(e.Graphics, etichetta(0).ToString, x, y, 1.5, 50)
                e.Graphics.DrawString(etichetta(1) & vbCrLf & etichetta(2) & " " & etichetta(3) & vbCrLf & "€ " & Format(etichetta(4), "0.00"), carattere, Brushes.Black, x, y + 65)
            Next
        End Using
        ' Another page follows while any row has a higher page number.
        e.HasMorePages = LeggiValore(cn, "SELECT count(*) FROM TabCodaStampaCodBar WHERE Pagina>@p0", Pagina) > 0
        ' Back to 1 after the last page, so printing again from the preview starts at the first
        ' page.
        Pagina = If(e.HasMorePages, Pagina + 1, 1)
    End Sub

End Class
