' Reapplies the rate held in FIVA3 to each line of DataGridView1 whose rate cell (cell 6) lies
' strictly between 9 and 20, and keeps the totals in step. For each such row, the row's old
' amounts are taken out of row 2 of DataGridView2 and row 0 of DataGridView3. Cell 8 is then
' recomputed at the new rate from the price, quantity and discount cells, and the new amounts are
' added back. Afterwards the amounts in all three grids are rewritten as comma-decimal text with
' two decimals. A runtime error stops processing, shows a message and appends a line to Error.log.
Imports System.IO
Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' In DataGridView1, cell 1 feeds the quantity, cell 4 the unit price, cell 7 the discount,
    ''' cell 6 the rate and cell 8 the line total. DataGridView2 row 2 and DataGridView3 row 0 hold
    ''' running totals that must stay consistent with these cells.
    ''' </summary>
    Private Sub MODrighe2()
        ' An error jumps to gest_error, so rows after the failing one are skipped. The totals may
        ' then keep a subtraction whose matching addition never ran.
        On Error GoTo gest_error
        Dim i As Integer
        Dim str As String
        Dim ris As String
        Dim str2 As String
        Dim str3 As String
        Dim str5 As String
        Dim NPUN As Integer
        Dim MANC As Integer

        ' A row qualifies when its rate cell, converted from its text for the comparison, is
        ' strictly between 9 and 20. For example, 10 and 19 match, while 9 and 20 do not. An empty
        ' grid goes straight to the error check.
        If DataGridView1.RowCount > 0 Then
            'prima griglia
            For i = 0 To DataGridView1.RowCount - 1
                'totali

                If DataGridView1.Rows(i).Cells(6).Value.ToString > 9 And DataGridView1.Rows(i).Cells(6).Value.ToString < 20 Then

                    'totali
                    NPUN = 0
                    ' The totals row is fixed at index 2. NPUN is reassigned on every qualifying
                    ' row because the second-grid formatting loop below reuses it as a column
                    ' counter and leaves it at 4.
                    NPUN = 2
                    Dim iva As Integer
                    iva = FIVA3

                    ' The row's current amounts must be removed before cell 8 is recomputed.
                    ' Otherwise the old line total could no longer be taken back out of the
                    ' totals.
                    DataGridView2.Rows(NPUN).Cells(0).Value = Math.Round(DataGridView2.Rows(NPUN).Cells(0).Value - DataGridView1.Rows(i).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(NPUN).Cells(2).Value = Math.Round(DataGridView2.Rows(NPUN).Cells(2).Value - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(NPUN).Cells(3).Value = Math.Round(DataGridView2.Rows(NPUN).Cells(3).Value - DataGridView1.Rows(i).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(i).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    Dim decimal1 As Object


                    If UBound(Split(TextBox12.Text, ",")) = 1 Then
                        decimal1 = ""
                    Else
                        decimal1 = ",00"
                    End If

                    ' The new rate is written first because the no-discount branch reads it back
                    ' from this cell.
                    DataGridView1.Rows(i).Cells(6).Value = FIVA3

                    ' A nonzero discount uses the per-unit formula explained below. With no
                    ' discount, the gross unit price is rounded first and then multiplied by the
                    ' quantity.
                    If DataGridView1.Rows(i).Cells(7).Value <> 0 Then
                        Dim prz As Double = DataGridView1.Rows(i).Cells(4).Value
                        Dim sc As Double = DataGridView1.Rows(i).Cells(7).Value
                        Dim qta As Double = DataGridView1.Rows(i).Cells(1).Value
                        Dim iva2 As Integer = FIVA3
                        Dim tot As Double = Math.Round((prz * qta) - sc, 2, MidpointRounding.AwayFromZero)
                        Dim iva_i As Double = Math.Round(tot * iva2 / 100, 2, MidpointRounding.AwayFromZero)
                        ' With a discount, the discount is spread over the quantity before VAT is
                        ' applied, so VAT is charged on the discounted price. For example, price
                        ' 100, discount 10, quantity 2 and rate 22 give (100 + 95 × 0.22) × 2 − 10
                        ' = 231.8. A zero quantity gives the same expression with the quantity
                        ' multiplied through, that is minus the discount with its VAT.
                        Dim Tot_i As Object = Math.Round(If(qta = 0, ((prz * qta) + (((prz * qta) - sc) * iva2 / 100)) - sc, ((prz + ((prz - (sc / qta)) * iva2 / 100)) * qta) - sc), 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Rows(i).Cells(8).Value = Tot_i

                    Else
                        ' For example, price 10, rate 22 and quantity 3 give round(12.2) × 3 =
                        ' 36.6. Because rounding is done per unit, the product can carry more than
                        ' two decimals when the quantity is fractional.
                        DataGridView1.Rows(i).Cells(8).Value = Math.Round((DataGridView1.Rows(i).Cells(4).Value + (DataGridView1.Rows(i).Cells(4).Value * (DataGridView1.Rows(i).Cells(6).Value / 100))) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value
                    End If

                    ' Adding the recomputed amounts back leaves each total equal to its old value
                    ' plus this row's change, without re-summing the other rows.
                    DataGridView2.Rows(NPUN).Cells(0).Value = (DataGridView2.Rows(NPUN).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
                    DataGridView2.Rows(NPUN).Cells(2).Value = DataGridView2.Rows(NPUN).Cells(2).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
                    DataGridView2.Rows(NPUN).Cells(3).Value = (DataGridView2.Rows(NPUN).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1

                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(i).Cells(8).Value * 1)


                    'Tabella nascosta

                    decimal1 = ""

                    'colonna 5
                    str = DataGridView1.Rows(i).Cells(4).Value

                    ' Padding works on the text with a comma separator. One comma followed by one
                    ' digit gets "0", a trailing comma gets "00", two or more digits get nothing,
                    ' and text without exactly one comma gets ",00". For example, "12,5" becomes
                    ' "12,50", while both "12," and "12" become "12,00".
                    If UBound(Split(str, ",")) = 1 Then
                        If str.LastIndexOf(",") = str.Length - 2 Then
                            decimal1 = "0"
                        ElseIf str.LastIndexOf(",") = str.Length - 1 Then
                            decimal1 = "00"
                        Else
                            decimal1 = ""
                        End If
                    Else
                        decimal1 = ",00"
                    End If


                    ' The cells now hold text rather than numbers. The totals grids are also
                    ' turned into text below, so the next qualifying row's subtraction relies on
                    ' VB converting that text back to a number.
                    DataGridView1.Rows(i).Cells(4).Value = str & decimal1
                    'colonna 6
                    str2 = DataGridView1.Rows(i).Cells(5).Value
                    decimal1 = ""
                    If UBound(Split(str2, ",")) = 1 Then
                        If str2.LastIndexOf(",") = str2.Length - 2 Then
                            decimal1 = "0"
                        ElseIf str2.LastIndexOf(",") = str2.Length - 1 Then
                            decimal1 = "00"
                        Else
                            decimal1 = ""
                        End If
                    Else
                        decimal1 = ",00"
                    End If

                    DataGridView1.Rows(i).Cells(5).Value = str2 & decimal1
                    'colonna 7
                    str3 = DataGridView1.Rows(i).Cells(7).Value
                    decimal1 = ""
                    If UBound(Split(str3, ",")) = 1 Then
                        If str3.LastIndexOf(",") = str3.Length - 2 Then
                            decimal1 = "0"
                        ElseIf str3.LastIndexOf(",") = str3.Length - 1 Then
                            decimal1 = "00"
                        Else
                            decimal1 = ""
                        End If
                    Else
                        decimal1 = ",00"
                    End If
                    DataGridView1.Rows(i).Cells(7).Value = str3 & decimal1
                    'colonna 8
                    str5 = DataGridView1.Rows(i).Cells(8).Value
                    decimal1 = ""
                    If UBound(Split(str5, ",")) = 1 Then
                        If str5.LastIndexOf(",") = str5.Length - 2 Then
                            decimal1 = "0"
                        ElseIf str5.LastIndexOf(",") = str5.Length - 1 Then
                            decimal1 = "00"
                        Else
                            decimal1 = ""
                        End If
                    Else
                        decimal1 = ",00"
                    End If
                    DataGridView1.Rows(i).Cells(8).Value = str5 & decimal1

                    '2a griglia

                    ris = ""
                    ' All four rows of DataGridView2 are reformatted, not only the totals row
                    ' changed above, and column 1 is left untouched. This runs once per qualifying
                    ' row, which is harmless because text that is already padded gets nothing
                    ' added.
                    For MANC = 0 To 3
                        For NPUN = 0 To 3
                            If NPUN <> 1 Then
                                ris = DataGridView2.Rows(MANC).Cells(NPUN).Value
                                decimal1 = ""
                                If UBound(Split(ris, ",")) = 1 Then
                                    If ris.LastIndexOf(",") = ris.Length - 2 Then
                                        decimal1 = "0"
                                    ElseIf ris.LastIndexOf(",") = ris.Length - 1 Then
                                        decimal1 = "00"
                                    Else
                                        decimal1 = ""
                                    End If
                                Else
                                    decimal1 = ",00"
                                End If
                                DataGridView2.Rows(MANC).Cells(NPUN).Value = ris & decimal1
                            End If
                        Next
                    Next MANC

                    '3a griglia
                    ris = ""
                    ' Only the two cells of DataGridView3 that this method changes are
                    ' reformatted.
                    For MANC = 0 To 1
                        ris = DataGridView3.Rows(0).Cells(MANC).Value
                        decimal1 = ""

                        If UBound(Split(ris, ",")) = 1 Then
                            If ris.LastIndexOf(",") = ris.Length - 2 Then
                                decimal1 = "0"
                            ElseIf ris.LastIndexOf(",") = ris.Length - 1 Then
                                decimal1 = "00"
                            Else
                                decimal1 = ""
                            End If
                        Else
                            decimal1 = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(MANC).Value = ris & decimal1
                    Next

                End If
            Next
        End If

        ' This reports an error number that is still set after the loop, in the same way as the
        ' handler, but it does not clear it.
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            'memorizzo su file errore
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" + DateTime.Now.Month.ToString & "/" + DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
gest_error:
        ' The log line records day/month/year, hour and minute, the error number, Erl and
        ' Err.Description. It is appended to Error.log in the application's startup folder, and
        ' the file is created if it is missing.
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")

            'memorizzo su file errore
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" + DateTime.Now.Month.ToString & "/" + DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

            ' Clearing Err before leaving means a caller that inspects Err afterwards sees no
            ' error, even though the grids may be partly updated.
            Err.Clear()
            Exit Sub
        End If
    End Sub

End Class
