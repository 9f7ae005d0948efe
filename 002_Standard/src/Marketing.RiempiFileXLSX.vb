' Writes a report into an existing Excel workbook by driving Excel through late-bound COM
' automation. Row 2 of sheet "Foglio1" gets the filter settings: line, optional date range,
' operation and document type. Row 4 gets column headings, and each row of DataGridView3 follows
' from row 5. Totals taken from labels and text boxes go two and three rows below the last data
' row, and the workbook is then saved in place.
Imports System.IO.StringReader
Partial Public Class Marketing
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label

    ''' <summary>
    ''' percorso must name an existing workbook that contains a sheet called "Foglio1".
    ''' </summary>
    Private Sub RiempiFileXLSX(ByVal percorso As String)
        Dim xlApp, xlWorkBook, xldFoglio As Object
        Dim TipoDoc As String = ""
        ' RadioButton5 wins over RadioButton3, and when neither is checked the type is "Vista".
        If RadioButton5.Checked = True Then
            TipoDoc = "Tutte"
        ElseIf RadioButton3.Checked = True Then
            TipoDoc = "Sole"
        Else
            TipoDoc = "Vista"
        End If
        ' Keeps the index of the last grid row written. Example: with 3 grid rows, data fills rows
        ' 5–7 and l ends at 2, so labels go to row 9 and values to row 10. With no rows l stays 0,
        ' giving rows 7 and 8.
        Dim l As Integer = 0
        Try
            xlApp = CreateObject("Excel.Application")
            xlWorkBook = xlApp.Workbooks.Open(percorso)
            xldFoglio = xlWorkBook.WorkSheets("Foglio1")

            xldFoglio.cells(2, 2) = "Linea"
            xldFoglio.cells(2, 3) = ComboBox2.Text
            ' An empty line filter is reported as "Tutte".
            If ComboBox2.Text = "" Then
                xldFoglio.cells(2, 3) = "Tutte"
            End If
            If CheckBox1.Checked = True Then
                xldFoglio.cells(2, 5) = "Intervallo"
                xldFoglio.cells(2, 6) = DateTimePicker1.Value
                xldFoglio.cells(2, 7) = DateTimePicker2.Value
            End If
            xldFoglio.cells(2, 9) = "Operazione"
            xldFoglio.cells(2, 10) = DataGridView3.Columns(6).HeaderText

            xldFoglio.cells(2, 12) = "Tipologia"
            xldFoglio.cells(2, 13) = TipoDoc

            xldFoglio.cells(4, 1) = "N°"
            xldFoglio.cells(4, 2) = "BarCode"
            xldFoglio.cells(4, 3) = DataGridView3.Columns(2).HeaderText
            xldFoglio.cells(4, 4) = "Carico"
            xldFoglio.cells(4, 5) = "Giacenza"
            xldFoglio.cells(4, 6) = DataGridView3.Columns(6).HeaderText
            xldFoglio.cells(4, 7) = DataGridView3.Columns(7).HeaderText
            xldFoglio.cells(4, 8) = "Valore €"
            xldFoglio.cells(4, 9) = "Prezzo €"
            For M As Integer = 0 To DataGridView3.RowCount - 1

                xldFoglio.cells(M + 5, 1) = M + 1
                ' The leading apostrophe makes Excel store the value as text instead of converting
                ' it to a number.
                xldFoglio.cells(M + 5, 2) = "'" & DataGridView3.Item(1, M).Value
                xldFoglio.cells(M + 5, 3) = "'" & DataGridView3.Item(2, M).Value
                xldFoglio.cells(M + 5, 4) = DataGridView3.Item(3, M).Value
                xldFoglio.cells(M + 5, 5) = DataGridView3.Item(4, M).Value
                ' Grid column 5 is not exported, so sheet columns 6–9 take grid columns 6–9.
                xldFoglio.cells(M + 5, 6) = DataGridView3.Item(6, M).Value
                xldFoglio.cells(M + 5, 7) = DataGridView3.Item(7, M).Value
                xldFoglio.cells(M + 5, 8) = DataGridView3.Item(8, M).Value
                xldFoglio.cells(M + 5, 9) = DataGridView3.Item(9, M).Value

                l = M
            Next

            xldFoglio.cells(l + 7, 2) = Label10.Text
            xldFoglio.cells(l + 7, 4) = Label9.Text
            xldFoglio.cells(l + 7, 6) = Label21.Text
            xldFoglio.cells(l + 7, 8) = Label8.Text


            xldFoglio.cells(l + 8, 2) = TextBox4.Text
            xldFoglio.cells(l + 8, 4) = TextBox5.Text
            xldFoglio.cells(l + 8, 6) = TextBox13.Text
            xldFoglio.cells(l + 8, 8) = TextBox6.Text

            ' Passing True saves the changes, and Quit ends the Excel instance started above.
            xlWorkBook.close(True)
            xlApp.quit()
            xlApp = Nothing
            xlWorkBook = Nothing
            xldFoglio = Nothing
        Catch ex As Exception
            xlApp = Nothing
            xlWorkBook = Nothing
            xldFoglio = Nothing
            Throw
        End Try
    End Sub

End Class
