' Compares two lists held in DataGridView1 and DataGridView2 row by row, using column 2 as the
' match key and column 1 as the value to compare. ConfrontaElenchi colours matching rows in the
' source grids and writes every difference or unmatched row into DataGridView3 and DataGridView4.
' It then shows a match percentage in Label24. Two helper functions count the rows of two database
' tables through the shared objConnection and return that count plus one. The Button5 handler
' creates a new named control list and then refills the matching combo.
Imports System.Data.OleDb

Partial Public Class VerificaInventario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Result grid for DataGridView1 rows. ConfrontaElenchi clears and refills it with one row for
    ''' each DataGridView1 row whose key has no partner in DataGridView2, or whose column-1 value
    ''' differs from that partner.
    ''' </summary>
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Mirror of DataGridView3 for DataGridView2 rows. Its rows are checked against DataGridView1
    ''' and their cells are copied from DataGridView2.
    ''' </summary>
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Form-level string. Within this code it is only assigned, in Button5_Click, where it is set
    ''' to "Bianco".
    ''' </summary>
    Dim Tasto As String
    ''' <summary>
    ''' Runs two nested-loop passes, DataGridView1 against DataGridView2 and then the reverse, so
    ''' the cost grows with the product of the two row counts. Both source grids must already be
    ''' filled, with at least 16 cells per row, because columns 0 to 15 are read by index.
    ''' </summary>
    Private Sub ConfrontaElenchi()

        ' Both result grids are emptied first. Repeated runs would otherwise pile up rows, and the
        ' percentage at the end counts these rows.
        DataGridView3.Rows.Clear()
        DataGridView4.Rows.Clear()

        Dim PresenteElencoControllo As String = ""
        Dim PresenteElencoBase As String = ""
        Dim Trovato As Integer = 0

        ' Each DataGridView1 row is looked up by its column-2 key. Trovato records whether any
        ' DataGridView2 row shared that key.
        For i = 0 To DataGridView1.RowCount - 1
            PresenteElencoControllo = DataGridView1.Rows(i).Cells(2).Value
            Trovato = 0
            ' Linear search that stops at the first key match, so if DataGridView2 has duplicate
            ' keys, only the first one is ever compared.
            For j = 0 To DataGridView2.RowCount - 1
                If DataGridView2.Rows(j).Cells(2).Value = PresenteElencoControllo Then
                    ' Equal values mark both rows LightSkyBlue and add nothing to DataGridView3.
                    ' Only these rows lower the mismatch count. Rows that do not match are not
                    ' recoloured here, so their existing colour is kept.
                    If DataGridView1.Rows(i).Cells(1).Value = DataGridView2.Rows(j).Cells(1).Value Then
                        DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.LightSkyBlue
                        DataGridView2.Rows(j).DefaultCellStyle.BackColor = Color.LightSkyBlue
                    End If
                    ' The > and < branches exclude each other and the = case, so a matched row
                    ' adds at most one result row. For example, 10 against 7 adds a row with 3 in
                    ' column 1, coloured Orange.
                    If DataGridView1.Rows(i).Cells(1).Value > DataGridView2.Rows(j).Cells(1).Value Then
                        DataGridView3.Rows.Add(1)
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(0).Value = DataGridView1.Rows(i).Cells(0).Value
                        ' Column 1 holds the size of the difference, always positive. The colour
                        ' shows which grid is larger: Orange means the DataGridView1 value is
                        ' larger, GreenYellow means it is smaller.
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(1).Value = DataGridView1.Rows(i).Cells(1).Value - DataGridView2.Rows(j).Cells(1).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).DefaultCellStyle.BackColor = Color.Orange

                        ' All other columns, like column 0 above, come from the DataGridView1 row,
                        ' so the result row looks like the source row except for column 1.
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(2).Value = DataGridView1.Rows(i).Cells(2).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(3).Value = DataGridView1.Rows(i).Cells(3).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(4).Value = DataGridView1.Rows(i).Cells(4).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(5).Value = DataGridView1.Rows(i).Cells(5).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(6).Value = DataGridView1.Rows(i).Cells(6).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(7).Value = DataGridView1.Rows(i).Cells(7).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(8).Value = DataGridView1.Rows(i).Cells(8).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(9).Value = DataGridView1.Rows(i).Cells(9).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(10).Value = DataGridView1.Rows(i).Cells(10).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(11).Value = DataGridView1.Rows(i).Cells(11).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(12).Value = DataGridView1.Rows(i).Cells(12).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(13).Value = DataGridView1.Rows(i).Cells(13).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(14).Value = DataGridView1.Rows(i).Cells(14).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(15).Value = DataGridView1.Rows(i).Cells(15).Value
                    End If
                    ' For example, 4 in DataGridView1 against 9 in DataGridView2 adds a row with 5
                    ' in column 1, coloured GreenYellow.
                    If DataGridView1.Rows(i).Cells(1).Value < DataGridView2.Rows(j).Cells(1).Value Then
                        DataGridView3.Rows.Add(1)
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(0).Value = DataGridView1.Rows(i).Cells(0).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(1).Value = DataGridView2.Rows(j).Cells(1).Value - DataGridView1.Rows(i).Cells(1).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).DefaultCellStyle.BackColor = Color.GreenYellow

                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(2).Value = DataGridView1.Rows(i).Cells(2).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(3).Value = DataGridView1.Rows(i).Cells(3).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(4).Value = DataGridView1.Rows(i).Cells(4).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(5).Value = DataGridView1.Rows(i).Cells(5).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(6).Value = DataGridView1.Rows(i).Cells(6).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(7).Value = DataGridView1.Rows(i).Cells(7).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(8).Value = DataGridView1.Rows(i).Cells(8).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(9).Value = DataGridView1.Rows(i).Cells(9).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(10).Value = DataGridView1.Rows(i).Cells(10).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(11).Value = DataGridView1.Rows(i).Cells(11).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(12).Value = DataGridView1.Rows(i).Cells(12).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(13).Value = DataGridView1.Rows(i).Cells(13).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(14).Value = DataGridView1.Rows(i).Cells(14).Value
                        DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(15).Value = DataGridView1.Rows(i).Cells(15).Value
                    End If
                    ' The match flag is set and the inner search ends, whatever the comparison
                    ' result was.
                    Trovato = 1
                    Exit For
                End If
            Next
            ' No DataGridView2 row had this key. The whole row is copied with its original
            ' column-1 value, and no background colour is set.
            If Trovato = 0 Then
                DataGridView3.Rows.Add(1)
                DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(0).Value = DataGridView1.Rows(i).Cells(0).Value
                DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(1).Value = DataGridView1.Rows(i).Cells(1).Value
                DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(2).Value = DataGridView1.Rows(i).Cells(2).Value
                DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(3).Value = DataGridView1.Rows(i).Cells(3).Value
                DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(4).Value = DataGridView1.Rows(i).Cells(4).Value
                DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(5).Value = DataGridView1.Rows(i).Cells(5).Value
                DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(6).Value = DataGridView1.Rows(i).Cells(6).Value
                DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(7).Value = DataGridView1.Rows(i).Cells(7).Value
                DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(8).Value = DataGridView1.Rows(i).Cells(8).Value
                DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(9).Value = DataGridView1.Rows(i).Cells(9).Value
                DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(10).Value = DataGridView1.Rows(i).Cells(10).Value
                DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(11).Value = DataGridView1.Rows(i).Cells(11).Value
                DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(12).Value = DataGridView1.Rows(i).Cells(12).Value
                DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(13).Value = DataGridView1.Rows(i).Cells(13).Value
                DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(14).Value = DataGridView1.Rows(i).Cells(14).Value
                DataGridView3.Rows(DataGridView3.RowCount - 1).Cells(15).Value = DataGridView1.Rows(i).Cells(15).Value
                Trovato = 0
            End If
        Next

        ' Mirror pass for DataGridView2 rows. A matched pair with different values is found again
        ' here, so it yields a row in DataGridView4 as well as in DataGridView3.
        For i = 0 To DataGridView2.RowCount - 1
            PresenteElencoBase = DataGridView2.Rows(i).Cells(2).Value
            Trovato = 0
            For j = 0 To DataGridView1.RowCount - 1
                ' The first DataGridView1 row with the same key is used. Duplicates further down
                ' DataGridView1 are not reached for this row.
                If DataGridView1.Rows(j).Cells(2).Value = PresenteElencoBase Then
                    If DataGridView1.Rows(j).Cells(1).Value = DataGridView2.Rows(i).Cells(1).Value Then
                        DataGridView1.Rows(j).DefaultCellStyle.BackColor = Color.LightSkyBlue
                        DataGridView2.Rows(i).DefaultCellStyle.BackColor = Color.LightSkyBlue
                    End If
                    ' The colours keep the same orientation as in the first pass. Orange still
                    ' means the DataGridView1 value is larger, for example 10 against 7 adds 3 in
                    ' Orange.
                    If DataGridView1.Rows(j).Cells(1).Value > DataGridView2.Rows(i).Cells(1).Value Then
                        DataGridView4.Rows.Add(1)
                        ' Unlike the first pass, columns 0 and 2 to 15 come from the DataGridView2
                        ' row.
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(0).Value = DataGridView2.Rows(i).Cells(0).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(1).Value = DataGridView1.Rows(j).Cells(1).Value - DataGridView2.Rows(i).Cells(1).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).DefaultCellStyle.BackColor = Color.Orange

                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(2).Value = DataGridView2.Rows(i).Cells(2).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(3).Value = DataGridView2.Rows(i).Cells(3).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(4).Value = DataGridView2.Rows(i).Cells(4).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(5).Value = DataGridView2.Rows(i).Cells(5).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(6).Value = DataGridView2.Rows(i).Cells(6).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(7).Value = DataGridView2.Rows(i).Cells(7).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(8).Value = DataGridView2.Rows(i).Cells(8).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(9).Value = DataGridView2.Rows(i).Cells(9).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(10).Value = DataGridView2.Rows(i).Cells(10).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(11).Value = DataGridView2.Rows(i).Cells(11).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(12).Value = DataGridView2.Rows(i).Cells(12).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(13).Value = DataGridView2.Rows(i).Cells(13).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(14).Value = DataGridView2.Rows(i).Cells(14).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(15).Value = DataGridView2.Rows(i).Cells(15).Value
                    End If
                    If DataGridView1.Rows(j).Cells(1).Value < DataGridView2.Rows(i).Cells(1).Value Then
                        DataGridView4.Rows.Add(1)
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(0).Value = DataGridView2.Rows(i).Cells(0).Value
                        ' For example, 4 in DataGridView1 against 9 in DataGridView2 adds 5,
                        ' coloured GreenYellow.
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(1).Value = DataGridView2.Rows(i).Cells(1).Value - DataGridView1.Rows(j).Cells(1).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).DefaultCellStyle.BackColor = Color.GreenYellow

                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(2).Value = DataGridView2.Rows(i).Cells(2).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(3).Value = DataGridView2.Rows(i).Cells(3).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(4).Value = DataGridView2.Rows(i).Cells(4).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(5).Value = DataGridView2.Rows(i).Cells(5).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(6).Value = DataGridView2.Rows(i).Cells(6).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(7).Value = DataGridView2.Rows(i).Cells(7).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(8).Value = DataGridView2.Rows(i).Cells(8).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(9).Value = DataGridView2.Rows(i).Cells(9).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(10).Value = DataGridView2.Rows(i).Cells(10).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(11).Value = DataGridView2.Rows(i).Cells(11).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(12).Value = DataGridView2.Rows(i).Cells(12).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(13).Value = DataGridView2.Rows(i).Cells(13).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(14).Value = DataGridView2.Rows(i).Cells(14).Value
                        DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(15).Value = DataGridView2.Rows(i).Cells(15).Value
                    End If
                    Trovato = 1
                    Exit For
                End If
            Next
            ' No DataGridView1 row had this key. The DataGridView2 row is copied unchanged into
            ' DataGridView4 with no colour.
            If Trovato = 0 Then
                DataGridView4.Rows.Add(1)
                DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(0).Value = DataGridView2.Rows(i).Cells(0).Value
                DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(1).Value = DataGridView2.Rows(i).Cells(1).Value
                DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(2).Value = DataGridView2.Rows(i).Cells(2).Value
                DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(3).Value = DataGridView2.Rows(i).Cells(3).Value
                DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(4).Value = DataGridView2.Rows(i).Cells(4).Value
                DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(5).Value = DataGridView2.Rows(i).Cells(5).Value
                DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(6).Value = DataGridView2.Rows(i).Cells(6).Value
                DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(7).Value = DataGridView2.Rows(i).Cells(7).Value
                DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(8).Value = DataGridView2.Rows(i).Cells(8).Value
                DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(9).Value = DataGridView2.Rows(i).Cells(9).Value
                DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(10).Value = DataGridView2.Rows(i).Cells(10).Value
                DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(11).Value = DataGridView2.Rows(i).Cells(11).Value
                DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(12).Value = DataGridView2.Rows(i).Cells(12).Value
                DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(13).Value = DataGridView2.Rows(i).Cells(13).Value
                DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(14).Value = DataGridView2.Rows(i).Cells(14).Value
                DataGridView4.Rows(DataGridView4.RowCount - 1).Cells(15).Value = DataGridView2.Rows(i).Cells(15).Value
                Trovato = 0
            End If
        Next

        ' Guards the division below. With both source grids empty, the label shows 0% and the
        ' method returns.
        If DataGridView1.RowCount + DataGridView2.RowCount = 0 Then
            Label24.Text = "Confronto 0%"
            Exit Sub
        End If

        ' Each source row carries an equal share of 100. For example, 4 rows in each grid give 100
        ' / 8 = 12.5.
        Dim percentuale As Double = 100 / (DataGridView1.RowCount + DataGridView2.RowCount)
        ' Each source row adds at most one result row, so sum never exceeds the combined source
        ' row count. This keeps total at 100 or less and the shown figure at 0 or more.
        Dim sum As Integer = DataGridView3.RowCount + DataGridView4.RowCount
        ' Continuing the example, 3 result rows give 3 × 12.5 = 37.5. Rounding away from zero
        ' makes this 38, not the banker's 38, and 2.5 would become 3 instead of 2.
        Dim total As Integer = Math.Round(sum * percentuale, 0, MidpointRounding.AwayFromZero)
        ' The share of rows that produced no result row, here 100 − 38, shown as "Confronto 62%".
        Label24.Text = "Confronto " & 100 - total & "%"

    End Sub
    ''' <summary>
    ''' Returns one more than the number of rows in VerificaInventarioElenchi, for example 6 when
    ''' the table holds 5 rows. No return type is declared, so the result is an Object holding an
    ''' Integer.
    ''' </summary>
    Function NumeroCountElenchiBase()
        ' Opens the shared connection only if it is closed, and leaves it open afterwards for the
        ' caller and other code.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql As Object
        sql = "SELECT count(*) FROM VerificaInventarioElenchi"
        Dim objCmd As New OleDbCommand(sql, objConnection)
        Dim DR As OleDbDataReader
        Dim Valore As Integer
        ' COUNT(*) always returns exactly one row and one column, so a single Read followed by
        ' Item(0) is enough.
        DR = objCmd.ExecuteReader
        DR.Read()
        Valore = DR.Item(0)
        ' The reader is closed before returning, so the shared connection is not left with an open
        ' reader.
        DR.Close()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' With an empty table the result is 1.
        Return Valore + 1
    End Function
    ''' <summary>
    ''' Same as NumeroCountElenchiBase, but counts VerificaControlloElenchi. For example, 0 rows
    ''' returns 1.
    ''' </summary>
    Function NumeroCountElenchiControllo()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql As Object
        sql = "SELECT count(*) FROM VerificaControlloElenchi"
        Dim objCmd As New OleDbCommand(sql, objConnection)
        Dim DR As OleDbDataReader
        Dim Valore As Integer
        DR = objCmd.ExecuteReader
        DR.Read()
        Valore = DR.Item(0)
        DR.Close()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Return Valore + 1
    End Function
    ''' <summary>
    ''' Creates a control list named from TextBox3, then reloads the control-list combo so the new
    ''' entry appears. The order matters: refilling first would not show the new list.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        Tasto = "Bianco"

        ' Only trailing spaces are stripped for this check, so a name made only of spaces is
        ' rejected. The text passed on is the untrimmed TextBox3 value, with its spaces intact.
        If TextBox3.Text.TrimEnd(" ") <> "" Then
            CreaNuovoElencocontrollo(TextBox3.Text)
            RimepiComboElenchiControllo()
        Else : MsgBox("Inserire un Nome per l'Elenco di controllo!", MsgBoxStyle.Critical)
        End If
    End Sub
End Class
