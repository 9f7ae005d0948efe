Imports MySql.Data.MySqlClient

Partial Public Class zVisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the shown delivery note into the invoice form. Fields and grid columns are paired by
    ''' name and index, so both forms must keep them in the same meaning.
    ''' </summary>
    Private Sub DaDDTaFattura()
        ' MdiParent is set before Show. Principale must be an MDI container, or this line throws.
        zInsFattura.MdiParent = Principale
        zInsFattura.Show()
        zInsFattura.TextBox20.Text = TextBox20.Text
        zInsFattura.TextBox19.Text = TextBox19.Text
        zInsFattura.TextBox21.Text = TextBox21.Text
        zInsFattura.TextBox3.Text = TextBox3.Text
        zInsFattura.TextBox4.Text = TextBox4.Text
        zInsFattura.TextBox5.Text = TextBox5.Text
        zInsFattura.TextBox7.Text = TextBox7.Text
        zInsFattura.TextBox18.Text = TextBox18.Text
        zInsFattura.TextBox8.Text = TextBox8.Text
        zInsFattura.TextBox9.Text = TextBox9.Text
        zInsFattura.TextBox22.Text = TextBox22.Text
        Dim num As Integer = DataGridView1.RowCount
        ' Rows.Add(count) throws when count is below 1, so an empty delivery-note grid adds no
        ' rows. Otherwise the loop below finds rows 0 to num-1 in place.
        If num > 0 Then zInsFattura.DataGridView1.Rows.Add(num) 'Add riga in Vendite

        Dim IvaPoint As Integer 'Index delle righe IVA
        Dim IvaPercent As Integer 'Valore delle IVA

        Dim i As Integer
        Dim j As Integer
        'ININZIO CICLO PER TRASFERIMENTO RIGHE DELLA GRIGLIA
        For i = 0 To num - 1
            'INIZIO COPIA RIGHE DAL DDT ALLA FATTURA
            For j = 0 To 8
                ' Columns 0 to 8 map one to one, so both grids need at least nine columns; the
                ' invoice grid also needs a tenth for the copy of column 4.
                zInsFattura.DataGridView1.Rows(i).Cells(j).Value = DataGridView1.Rows(i).Cells(j).Value
            Next
            'FINE COPIA RIGA
            zInsFattura.DataGridView1.Rows(i).Cells(9).Value = DataGridView1.Rows(i).Cells(4).Value
            '--- Clacolo Iva 
            IvaPoint = 0
            ' IvaPoint is reset each pass, so text matching no rate goes to row 0 while IvaPercent
            ' keeps its earlier value. If two FIVA values are equal, the first matching case wins.
            Select Case zInsFattura.ComboBox3.Text
                Case CStr(FIVA1)
                    IvaPoint = 0
                    IvaPercent = FIVA1
                Case CStr(FIVA2)
                    IvaPoint = 1
                    IvaPercent = FIVA2
                Case CStr(FIVA3)
                    IvaPoint = 2
                    IvaPercent = FIVA3
                Case CStr(FIVA4)
                    IvaPoint = 3
                    IvaPercent = FIVA4
            End Select
            zInsFattura.DataGridView2.Rows(IvaPoint).Cells(0).Value = (zInsFattura.DataGridView2.Rows(IvaPoint).Cells(0).Value + zInsFattura.DataGridView1.Rows(i).Cells(5).Value) * 1 'Impochile
            zInsFattura.DataGridView2.Rows(IvaPoint).Cells(2).Value = zInsFattura.DataGridView2.Rows(IvaPoint).Cells(2).Value + (zInsFattura.DataGridView1.Rows(i).Cells(7).Value * 1) 'Ammontare IVA
            zInsFattura.DataGridView2.Rows(IvaPoint).Cells(3).Value = (zInsFattura.DataGridView2.Rows(IvaPoint).Cells(3).Value + zInsFattura.DataGridView1.Rows(i).Cells(8).Value) * 1 'Imponibile + IVA
            zInsFattura.DataGridView3.Rows(0).Cells(0).Value = zInsFattura.DataGridView3.Rows(0).Cells(0).Value + (zInsFattura.DataGridView1.Rows(i).Cells(7).Value * 1) 'Tot. IVA
            zInsFattura.DataGridView3.Rows(0).Cells(1).Value = zInsFattura.DataGridView3.Rows(0).Cells(1).Value + (zInsFattura.DataGridView1.Rows(i).Cells(8).Value * 1) 'Totale Fattura
        Next
        'FINE CICLO PER TRASFERIMENTO RIGHE DELLA GRIGLIA
        MsgBox("Dati trasportati da DDT a FATTURA." & Chr(13) & "Modificare manualmente, se necessario, le singole righe" & Chr(13) & "ed inserire i dati relativi alla fatturazione.", MsgBoxStyle.Information)
    End Sub

    Private Sub Label36_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label36.Click
    End Sub

    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        ' The grid is emptied before the reload, so each selection starts from no rows.
        DataGridView4.Rows.Clear()
        riempiGRIGLIAfatture()

    End Sub

End Class
