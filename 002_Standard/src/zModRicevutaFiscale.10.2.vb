' Re-rates receipt lines in DataGridView1 whose VAT rate lies strictly between 9 and 20 to the
' rate FIVA3 and recalculates each such line's gross amount. It keeps the running totals in
' DataGridView2 row 2 and DataGridView3 row 0 consistent by subtracting the line's old figures
' before the change and adding the new ones afterwards. After each changed line, the line's amount
' cells and all the total cells are rewritten as strings with two comma-separated decimals. An
' exception ends the routine with a message box and a line appended to Error.log in the
' application folder.
Imports System.IO

Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works in place on the three grids and returns nothing; it can run again safely, because rows
    ''' already set to a rate outside 10–19 no longer match the filter.
    ''' </summary>
    Private Sub MODrighe2()
        Try
Inizio:
            Dim riga As Integer
            Dim Decimali As Object
            Dim dd As String
            Dim dd1 As String = ""
            Dim IMP As String = ""
            Dim IVA As String = ""
            Dim iv2 As Integer = 0

            Dim iva3 As Integer
            Dim COL As Integer
            Dim righe As Integer
            ' An empty grid skips all work and leaves the totals untouched.
            If Not DataGridView1.RowCount <= 0 Then
                For riga = 0 To DataGridView1.RowCount - 1
                    ' The cell text is compared with numbers through late binding, so it is
                    ' converted to a number first. A rate of 10 or 19,5 matches; 9 and 20 do not.
                    ' A Nothing cell makes ToString throw, which ends in the Catch block.
                    If DataGridView1.Rows(riga).Cells(6).Value.ToString > 9 And DataGridView1.Rows(riga).Cells(6).Value.ToString < 20 Then
                        iv2 = 0
                        iv2 = 2
                        iva3 = FIVA3


                        ' The line's current amounts are removed from the bucket total in
                        ' DataGridView2 row 2 and from the grand totals. This has to happen before
                        ' cell 8 is recomputed, so the old figure is the one taken out.
                        DataGridView2.Rows(iv2).Cells(0).Value = Math.Round(DataGridView2.Rows(iv2).Cells(0).Value - DataGridView1.Rows(riga).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView2.Rows(iv2).Cells(2).Value = Math.Round(DataGridView2.Rows(iv2).Cells(2).Value - DataGridView1.Rows(riga).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView2.Rows(iv2).Cells(3).Value = Math.Round(DataGridView2.Rows(iv2).Cells(3).Value - DataGridView1.Rows(riga).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(riga).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(riga).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                        If UBound(Split(TextBox12.Text, ",")) = 1 Then
                            Decimali = ""
                        Else
                            Decimali = ",00"
                        End If
                        ' The new rate is stored before the Else branch below, which reads it back
                        ' from cell 6.
                        DataGridView1.Rows(riga).Cells(6).Value = FIVA3


                        If DataGridView1.Rows(riga).Cells(7).Value <> 0 Then
                            Dim PrezzoSenzaSconto As Double = DataGridView1.Rows(riga).Cells(4).Value
                            Dim Sconto As Double = DataGridView1.Rows(riga).Cells(7).Value
                            Dim QT As Double = DataGridView1.Rows(riga).Cells(1).Value

                            Dim AliquotaIva As Integer = FIVA3
                            Dim Imponibile As Double = Math.Round(PrezzoSenzaSconto * QT - Sconto, 2, MidpointRounding.AwayFromZero)
                            Dim ImportoIva As Double = Math.Round(((Imponibile) * AliquotaIva / 100), 2, MidpointRounding.AwayFromZero)

                            ' Gross total with a discount, spread per unit: price 10, discount 2,
                            ' quantity 2, rate 22 gives (10 + (10 − 1) × 0,22) × 2 − 2 = 21,96.
                            Dim Precon As Object = Math.Round((PrezzoSenzaSconto + (PrezzoSenzaSconto - Sconto / QT) * AliquotaIva / 100) * QT - (Sconto), 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Rows(riga).Cells(8).Value = Precon
                        Else
                            ' Without a discount, the unit gross is rounded and then multiplied by
                            ' the quantity, and the product is not rounded again. Price 10, rate
                            ' 22, quantity 3 gives 12,2 × 3 = 36,6.
                            DataGridView1.Rows(riga).Cells(8).Value = Math.Round(DataGridView1.Rows(riga).Cells(4).Value + (DataGridView1.Rows(riga).Cells(4).Value * (DataGridView1.Rows(riga).Cells(6).Value / 100)) - (DataGridView1.Rows(riga).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(riga).Cells(1).Value

                        End If

                        ' This adds back the same cell-5 and cell-7 values that were subtracted
                        ' above, so only the change in cell 8 alters the totals. Because the cells
                        ' may already hold formatted strings, the sums rely on VB converting those
                        ' strings back to numbers.
                        DataGridView2.Rows(iv2).Cells(0).Value = (DataGridView2.Rows(iv2).Cells(0).Value + DataGridView1.Rows(riga).Cells(5).Value) * 1

                        DataGridView2.Rows(iv2).Cells(2).Value = DataGridView2.Rows(iv2).Cells(2).Value + (DataGridView1.Rows(riga).Cells(7).Value) * 1

                        DataGridView2.Rows(iv2).Cells(3).Value = (DataGridView2.Rows(iv2).Cells(3).Value + DataGridView1.Rows(riga).Cells(8).Value) * 1

                        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(riga).Cells(7).Value) * 1

                        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(riga).Cells(8).Value) * 1

                        'DIMENSIONE 1ITEM
                        Decimali = ""

                        ' Padding rule, repeated below for each amount cell: with exactly one
                        ' comma, "12,5" becomes "12,50", "12," becomes "12,00" and "12,55" stays
                        ' as it is. Text with no comma, such as "12", gets ",00" and becomes
                        ' "12,00". The check looks only for a comma, so it expects values to turn
                        ' into text with a comma decimal separator.
                        dd = DataGridView1.Rows(riga).Cells(4).Value

                        If UBound(Split(dd, ",")) = 1 Then
                            If dd.LastIndexOf(",") = dd.Length - 2 Then
                                Decimali = "0"
                            ElseIf dd.LastIndexOf(",") = dd.Length - 1 Then
                                Decimali = "00"
                            Else
                                Decimali = ""
                            End If
                        Else
                            Decimali = ",00"
                        End If

                        DataGridView1.Rows(riga).Cells(4).Value = dd & Decimali

                        ' Same padding for cell 5, which goes into the bucket's column 0 total.
                        dd1 = DataGridView1.Rows(riga).Cells(5).Value
                        Decimali = ""
                        If UBound(Split(dd1, ",")) = 1 Then
                            If dd1.LastIndexOf(",") = dd1.Length - 2 Then
                                Decimali = "0"
                            ElseIf dd1.LastIndexOf(",") = dd1.Length - 1 Then
                                Decimali = "00"
                            Else
                                Decimali = ""
                            End If
                        Else
                            Decimali = ",00"
                        End If

                        DataGridView1.Rows(riga).Cells(5).Value = dd1 & Decimali


                        ' Same padding for the discount in cell 7.
                        IMP = DataGridView1.Rows(riga).Cells(7).Value


                        Decimali = ""
                        If UBound(Split(IMP, ",")) = 1 Then
                            If IMP.LastIndexOf(",") = IMP.Length - 2 Then
                                Decimali = "0"
                            ElseIf IMP.LastIndexOf(",") = IMP.Length - 1 Then
                                Decimali = "00"
                            Else
                                Decimali = ""
                            End If
                        Else
                            Decimali = ",00"
                        End If

                        DataGridView1.Rows(riga).Cells(7).Value = IMP & Decimali

                        ' Same padding for the recomputed gross in cell 8.
                        IVA = DataGridView1.Rows(riga).Cells(8).Value
                        Decimali = ""
                        If UBound(Split(IVA, ",")) = 1 Then
                            If IVA.LastIndexOf(",") = IVA.Length - 2 Then
                                Decimali = "0"
                            ElseIf IVA.LastIndexOf(",") = IVA.Length - 1 Then
                                Decimali = "00"
                            Else
                                Decimali = ""
                            End If
                        Else
                            Decimali = ",00"
                        End If

                        DataGridView1.Rows(riga).Cells(8).Value = IVA & Decimali

QUI1:

                        Dim ii As String = ""

                        ' Every total cell is re-padded after each matching line, not only bucket
                        ' row 2. This happens because the sums above replaced those cells with
                        ' plain numbers.
                        For righe = 0 To 3
                            For COL = 0 To 3

                                ' Column 1 of the summary grid is never padded here.
                                If COL <> 1 Then
                                    ii = DataGridView2.Rows(righe).Cells(COL).Value


                                    Decimali = ""

                                    If UBound(Split(ii, ",")) = 1 Then
                                        If ii.LastIndexOf(",") = ii.Length - 2 Then
                                            Decimali = "0"
                                        ElseIf ii.LastIndexOf(",") = ii.Length - 1 Then
                                            Decimali = "00"
                                        Else
                                            Decimali = ""
                                        End If
                                    Else
                                        Decimali = ",00"
                                    End If

                                    DataGridView2.Rows(righe).Cells(COL).Value = ii & Decimali


                                End If

                            Next
                        Next

                        ii = ""
                        ' The two grand-total cells, which hold the discount sum and the gross
                        ' sum, get the same padding.
                        For COL = 0 To 1
                            ii = DataGridView3.Rows(0).Cells(COL).Value


                            Decimali = ""

                            If UBound(Split(ii, ",")) = 1 Then
                                If ii.LastIndexOf(",") = ii.Length - 2 Then
                                    Decimali = "0"
                                ElseIf ii.LastIndexOf(",") = ii.Length - 1 Then
                                    Decimali = "00"
                                Else
                                    Decimali = ""
                                End If
                            Else
                                Decimali = ",00"
                            End If

                            DataGridView3.Rows(0).Cells(COL).Value = ii & Decimali
                        Next

                    End If
                Next
            End If

            ' Err.Number is normally still zero when the loop finishes, so this path runs only if
            ' an error state was already set.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath & "\" & "Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If

        Catch ex As Exception

            ' A caught exception fills the Err object, so this branch shows the message and logs
            ' the error number and description, with a day/month/year and hour:minute timestamp,
            ' before it leaves.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath & "\" & "Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        End Try
    End Sub
End Class
